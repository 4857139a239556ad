' Stand-in for the web services the program reaches over HTTP, which cannot be had here:
'  - the video upload service and its sign-in (the protocol written at the top of
'    src/SolveDor/YouTube/Uploader.vb): POST signin, POST upload, and GET watch?v=<id>, which
'    reads back what an upload sent;
'  - the web server of the product's published data (update.xml, read by Help > Check for
'    Update) and of remote media files (links in the Source box or the URL list): GET <name>
'    answers the file of that name in the served folder, whole or one byte range.
' It listens on this machine only, at the base addresses it is given.
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace StandIns
Public Class ServiceStandIn
    Implements IDisposable

    Private ReadOnly listener As New HttpListener
    Private ReadOnly servedFolder As String
    Private ReadOnly uploadFolder As String
    Private ReadOnly tokens As New Dictionary(Of String, String)
    Private ReadOnly videos As New Dictionary(Of String, String)
    Private ReadOnly sync As New Object

    ''' <param name="folder">Folder whose files GET answers.</param>
    ''' <param name="uploads">Folder the uploaded files are written to.</param>
    ''' <param name="baseAddresses">Prefixes such as "http://localhost:8080/".</param>
    Public Sub New(ByVal folder As String, ByVal uploads As String, ByVal ParamArray baseAddresses() As String)
        servedFolder = folder
        uploadFolder = uploads
        For Each address As String In baseAddresses
            listener.Prefixes.Add(address)
        Next
    End Sub

    Public Sub Start()
        Directory.CreateDirectory(uploadFolder)
        listener.Start()
        Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True, .Name = "StandIn"}
        worker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If listener.IsListening Then listener.Stop()
        listener.Close()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                Return
            End Try
            Dim worker As New Thread(Sub() Answer(context)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim req As HttpListenerRequest = context.Request
        Dim res As HttpListenerResponse = context.Response
        Dim name As String = req.Url.AbsolutePath.Substring(req.Url.AbsolutePath.LastIndexOf("/"c) + 1)
        Console.WriteLine("{0} {1}", req.HttpMethod, req.Url)
        Try
            If req.HttpMethod = "POST" AndAlso name = "signin" Then
                SignIn(req, res)
            ElseIf req.HttpMethod = "POST" AndAlso name = "upload" Then
                Upload(req, res)
            ElseIf req.HttpMethod = "GET" AndAlso name = "watch" Then
                Dim record As String = Nothing
                SyncLock sync
                    videos.TryGetValue(If(req.QueryString("v"), ""), record)
                End SyncLock
                If record Is Nothing Then Reply(res, 404, "No such video.") Else Reply(res, 200, record)
            ElseIf req.HttpMethod = "GET" OrElse req.HttpMethod = "HEAD" Then
                SendFile(name, req, res)
            Else
                Reply(res, 405, "Not supported here.")
            End If
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
            Try
                Reply(res, 500, ex.Message)
            Catch replyError As Exception
                ' The client went away.
            End Try
        Finally
            res.Close()
        End Try
    End Sub

    ' Any user with a non-empty password is signed in, and gets a token for the upload.
    Private Sub SignIn(ByVal req As HttpListenerRequest, ByVal res As HttpListenerResponse)
        Dim form As New Dictionary(Of String, String)
        Using reader As New StreamReader(req.InputStream, Encoding.UTF8)
            For Each pair As String In reader.ReadToEnd.Split("&"c)
                Dim parts() As String = pair.Split(New Char() {"="c}, 2)
                If parts.Length = 2 Then form(parts(0)) = Uri.UnescapeDataString(parts(1).Replace("+", " "))
            Next
        End Using
        Dim user As String = Nothing, password As String = Nothing
        form.TryGetValue("user", user)
        form.TryGetValue("password", password)
        If String.IsNullOrEmpty(user) OrElse String.IsNullOrEmpty(password) Then
            Reply(res, 401, "User name and password are required.")
            Return
        End If
        Dim token As String = Guid.NewGuid.ToString("N")
        SyncLock sync
            tokens(token) = user
        End SyncLock
        Reply(res, 200, token)
    End Sub

    ' Stores the file and what was sent with it, and answers the address of the new video.
    Private Sub Upload(ByVal req As HttpListenerRequest, ByVal res As HttpListenerResponse)
        Dim auth As String = If(req.Headers("Authorization"), "")
        Dim user As String = Nothing
        SyncLock sync
            tokens.TryGetValue(If(auth.StartsWith("Bearer "), auth.Substring(7), ""), user)
        End SyncLock
        If user Is Nothing Then
            Reply(res, 401, "Not signed in.")
            Return
        End If

        Dim id As String = Guid.NewGuid.ToString("N").Substring(0, 11)
        Dim fileName As String = Path.GetFileName(If(req.QueryString("filename"), ""))
        Dim saved As String = Path.Combine(uploadFolder, id & "_" & fileName)
        Dim size As Long
        Using dest As FileStream = File.Create(saved)
            req.InputStream.CopyTo(dest)
            size = dest.Length
        End Using
        If size = 0 Then
            Reply(res, 400, "The upload held no video.")
            Return
        End If

        Dim record As New StringBuilder
        record.AppendLine("user=" & user)
        For Each key As String In New String() {"title", "description", "category", "keywords", "filename"}
            record.AppendLine(key & "=" & req.QueryString(key))
        Next
        record.AppendLine("bytes=" & size)
        record.AppendLine("saved=" & saved)
        SyncLock sync
            videos(id) = record.ToString
        End SyncLock
        Reply(res, 200, req.Url.GetLeftPart(UriPartial.Authority) & "/watch?v=" & id)
    End Sub

    Private Sub SendFile(ByVal name As String, ByVal req As HttpListenerRequest, ByVal res As HttpListenerResponse)
        Dim headOnly As Boolean = req.HttpMethod = "HEAD"
        Dim file As String = Path.Combine(servedFolder, name)
        If name = "" OrElse Not IO.File.Exists(file) Then
            Reply(res, 404, "Not found.")
            Return
        End If
        res.ContentType = If(name.EndsWith(".xml", StringComparison.OrdinalIgnoreCase), "text/xml", "application/octet-stream")
        res.AddHeader("Accept-Ranges", "bytes")
        Using src As FileStream = IO.File.OpenRead(file)
            ' One range "bytes=first-[last]", as a web server answers a player that seeks.
            Dim first As Long = 0, last As Long = src.Length - 1
            Dim range As Match = Regex.Match(If(req.Headers("Range"), ""), "^bytes=(\d+)-(\d*)$")
            If range.Success Then
                first = Math.Min(CLng(range.Groups(1).Value), src.Length)
                If range.Groups(2).Value <> "" Then last = Math.Min(CLng(range.Groups(2).Value), last)
                res.StatusCode = 206
                res.AddHeader("Content-Range", String.Format("bytes {0}-{1}/{2}", first, last, src.Length))
            End If
            res.ContentLength64 = Math.Max(0, last - first + 1)
            If headOnly Then Return
            src.Position = first
            Dim buffer(65535) As Byte
            Dim left As Long = res.ContentLength64
            Do While left > 0
                Dim count As Integer = src.Read(buffer, 0, CInt(Math.Min(buffer.Length, left)))
                If count = 0 Then Exit Do
                res.OutputStream.Write(buffer, 0, count)
                left -= count
            Loop
        End Using
    End Sub

    Private Shared Sub Reply(ByVal res As HttpListenerResponse, ByVal status As Integer, ByVal text As String)
        Dim body() As Byte = Encoding.UTF8.GetBytes(text)
        res.StatusCode = status
        res.ContentType = "text/plain; charset=utf-8"
        res.ContentLength64 = body.Length
        res.OutputStream.Write(body, 0, body.Length)
    End Sub

End Class
End Namespace
