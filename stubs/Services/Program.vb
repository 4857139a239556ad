' Stand-in for the program's web services (see ServiceStandIn.vb), run as a console program:
'   mono Services.exe [--folder DIR] [--uploads DIR] [--address URL]...
' --folder   files answered by GET, such as update.xml and media files (default: the current folder)
' --uploads  where uploaded files are written (default: standin-uploads in the temp folder)
' --address  a base address to listen at, repeatable (default: localhost and 127.0.0.1 on ports
'            8080, the upload service of My.Settings.sUploadService, and 8081, the published data
'            of My.Settings.sUpdateUrl)
' It runs until it is stopped (Ctrl+C or kill).
Imports System.Threading

Namespace StandIns
Public Module Program
    Public Sub Main(ByVal args() As String)
        Dim folder As String = Environment.CurrentDirectory
        Dim uploads As String = Path.Combine(Path.GetTempPath, "standin-uploads")
        Dim addresses As New List(Of String)
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--folder" : folder = Path.GetFullPath(args(i + 1))
                Case "--uploads" : uploads = Path.GetFullPath(args(i + 1))
                Case "--address" : addresses.Add(args(i + 1))
            End Select
        Next
        If addresses.Count = 0 Then
            addresses.AddRange(New String() {"http://localhost:8080/", "http://127.0.0.1:8080/", "http://localhost:8081/", "http://127.0.0.1:8081/"})
        End If

        Using server As New ServiceStandIn(folder, uploads, addresses.ToArray)
            server.Start()
            Console.WriteLine("Serving {0} (uploads to {1}) at {2}", folder, uploads, String.Join(" ", addresses))
            Thread.Sleep(Timeout.Infinite)
        End Using
    End Sub
End Module
End Namespace
