' Drives the external WMDMCMD.exe tool to list portable devices, show device information, list a
' device directory and create folders, and fills WinForms controls with the results. wpdRequest
' runs the tool with the given arguments and collects its non-empty output lines into the shared
' wpdDataList. Each property then trims fixed header and trailer lines from that list. Because
' every request clears and refills the same list, a result must be read before the next request
' starts.
Imports System.IO

Namespace Encode_It
Module wpdDevices

    Private wpdDataList As New List(Of String)

    ''' <summary>
    ''' Appends a CRLF after every item, including the last, and an empty list gives empty text.
    ''' </summary>
    Private Function ListToString(ByVal strList As List(Of String)) As String
        'Converts a List(of string) into a string.
        Dim rstr As String = ""
        For Each s As String In strList
            rstr &= s + vbCrLf
        Next
        Return rstr
    End Function

    ''' <summary>
    ''' Drops the first 39 characters of every collected line. A line shorter than that makes Remove
    ''' throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Function EditList() As String()
        Dim rstr(wpdDataList.Count - 1) As String
        Dim i As Integer
        For i = 0 To wpdDataList.Count - 1
            rstr(i) = wpdDataList.Item(i).Remove(0, 39)
        Next
        Return rstr
    End Function

    ''' <summary>
    ''' Output is read asynchronously, and WaitForExit blocks until the tool ends. On any failure,
    ''' the error is logged with the lines gathered so far and the handlers are detached.
    ''' </summary>
    Public Sub wpdRequest(ByVal arguments As String)
        wpdDataList.Clear()
        Dim proc As New Diagnostics.Process()

        Try
            With proc.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
                .FileName = Methods.EnginesDir("WMDMCMD.exe")
                .RedirectStandardOutput = True
                .RedirectStandardError = True
                AddHandler proc.Exited, AddressOf ProcessCleanup
                AddHandler proc.OutputDataReceived, AddressOf DataOut
            End With
            proc.StartInfo.Arguments = arguments
            proc.Start()
            proc.BeginOutputReadLine()
            proc.WaitForExit()
            proc.EnableRaisingEvents = True
        Catch ex As Exception
            ErrorLogger(ex, ListToString(wpdDataList))
            ProcessCleanup(proc, EventArgs.Empty)
        End Try
    End Sub

    ''' <summary>
    ''' Skips empty lines and puts a space after every colon.
    ''' </summary>
    Private Sub DataOut(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        If e.Data <> "" Then
            wpdDataList.Add(e.Data.Replace(":", ": "))
        End If
    End Sub

    Private Sub ProcessCleanup(ByVal sender As Object, ByVal e As EventArgs)
        Dim process As Diagnostics.Process = CType(sender, Diagnostics.Process)
        RemoveHandler process.Exited, AddressOf ProcessCleanup
        RemoveHandler process.OutputDataReceived, AddressOf DataOut
        process.EnableRaisingEvents = False
        process.Close()
    End Sub

    Public ReadOnly Property devInfo(ByVal devID As Integer) As String
        Get
            wpdRequest("devinfo " & devID)
            wpdDataList.RemoveRange(0, 3)
            wpdDataList.RemoveRange(4, wpdDataList.Count - 4)
            Return ListToString(wpdDataList)
        End Get
    End Property

    ''' <summary>
    ''' Skips the first two output lines, and the remaining lines, one per device, become the array.
    ''' </summary>
    Public ReadOnly Property GetDevices() As String()
        Get
            wpdRequest("list")
            wpdDataList.RemoveRange(0, 2)
            Return wpdDataList.ToArray
        End Get
    End Property

    Private ReadOnly Property DeviceFound(ByVal cmbDeviceList As ComboBox) As Boolean
        Get
            Dim intCount As Integer = cmbDeviceList.Items.Count
            If intCount >= 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Drops the first three and the last two lines, then strips a fixed-width prefix from each
    ''' remaining line through EditList.
    ''' </summary>
    Public ReadOnly Property GetDirListing(ByVal devID As Integer) As String()
        Get
            wpdRequest("dir " & devID)
            wpdDataList.RemoveRange(0, 3)
            wpdDataList.RemoveRange(wpdDataList.Count - 2, 2)
            Return EditList()
        End Get
    End Property

    ''' <summary>
    ''' The placeholder alone makes the count at least one, so index 0, the placeholder, is always
    ''' selected.
    ''' </summary>
    Public Sub FillDevComboBox(ByVal cmbDeviceList As ComboBox)
        cmbDeviceList.Items.Clear()
        cmbDeviceList.Items.Add("<Select Device>")
        cmbDeviceList.Items.AddRange(GetDevices)
        If DeviceFound(cmbDeviceList) = True Then
            cmbDeviceList.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Sends md with the quoted path devId\dirName, for example md "2\Music". dirName is returned
    ''' unchanged whatever the tool reports.
    ''' </summary>
    Public Function makeWpdDir(ByVal devId As Integer, ByVal dirName As String) As String
        wpdRequest(String.Format("md ""{0}\{1}""", devId, dirName))
        Return dirName
    End Function

    ''' <summary>
    ''' The text box is changed only when a folder was chosen, since an empty SelectedPath leaves it
    ''' as it was.
    ''' </summary>
    Public Sub FillMscSearchPath(ByVal txtMscPath As TextBox)
        Using folderDialog As New FolderBrowserDialog
            With folderDialog
                .Description = "Browse to desired ouput directory."
                .RootFolder = System.Environment.SpecialFolder.MyComputer
                .ShowDialog()
                If Not .SelectedPath = "" Then
                    txtMscPath.Text = .SelectedPath
                End If
            End With
        End Using
    End Sub

    Public Sub ShowDeviceInfo(ByVal DeviceID As Integer)
        MessageBox.Show(devInfo(DeviceID), "WPD Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Module
End Namespace
