' Wraps the command-line tool Engines\WMDMCMD.exe to list portable devices, list a device's
' folders, show device details and create folders. wpdRequest runs the tool synchronously and
' collects its non-empty output lines in the module-level wpdDataList. Each property then trims
' the tool's fixed header and footer lines from that list before returning it. Because every
' request clears and refills the one shared list, a result must be taken before the next request,
' and two requests must not run at once.
Namespace Encode_It
Public Module wpdDevices

    ''' <summary>
    ''' Holds the output of the latest wpdRequest only.
    ''' </summary>
    Dim wpdDataList As New List(Of String)

#Region "List Functions"

    Private Function ListToString(ByVal strList As List(Of String)) As String
        Dim result As String = ""
        Dim line As String
        For Each line In strList
            ' Every line, including the last, ends with CRLF; an empty list gives an empty string.
            result = result & line & vbCrLf
        Next
        Return result
    End Function

    Private Function EditList() As String()
        ' The upper bound is Count - 1, so an empty list gives a zero-length array.
        Dim listing(wpdDataList.Count - 1) As String
        Dim i As Int32
        For i = 0 To wpdDataList.Count - 1
            ' Drops the first 39 characters of each line: a 50-character line keeps its last 11,
            ' and a line shorter than 39 throws ArgumentOutOfRangeException.
            listing(i) = wpdDataList(i).Remove(0, 39)
        Next
        Return listing
    End Function

#End Region

#Region "Device Functions"

    Public ReadOnly Property GetDevices() As String()
        Get
            wpdRequest("list")

            ' Skips the first two output lines; fewer than two lines throws ArgumentException.
            wpdDataList.RemoveRange(0, 2)

            Return wpdDataList.ToArray()
        End Get
    End Property

    Public ReadOnly Property GetDirListing(ByVal devID As Int32) As String()
        Get
            wpdRequest("dir " & devID)

            wpdDataList.RemoveRange(0, 3)
            ' Together with the line above, this removes three leading and two trailing lines, so
            ' at least five lines are needed.
            wpdDataList.RemoveRange(wpdDataList.Count - 2, 2)

            Return EditList()
        End Get
    End Property

    Public ReadOnly Property devInfo(ByVal devID As Int32) As String
        Get
            wpdRequest("devinfo " & devID)

            wpdDataList.RemoveRange(0, 3)
            ' Keeps the four lines after the three-line header, so at least seven output lines are
            ' needed.
            wpdDataList.RemoveRange(4, wpdDataList.Count - 4)

            Return ListToString(wpdDataList)
        End Get
    End Property

#End Region

#Region "Form Functions"

    Public Sub FillDevComboBox(ByVal cmbDeviceList As ComboBox)
        cmbDeviceList.Items.Clear()
        ' The placeholder is added first, so DeviceFound sees at least one item, and index 0, the
        ' placeholder, gets selected.
        cmbDeviceList.Items.Add("<Select Device>")
        cmbDeviceList.Items.AddRange(GetDevices)
        If DeviceFound(cmbDeviceList) Then
            cmbDeviceList.SelectedIndex = 0
        End If
    End Sub

    Public Function makeWpdDir(ByVal devId As Integer, ByVal dirName As String) As String
        ' Sends the path as device then folder, e.g. md "2\Videos".
        wpdRequest(String.Format("md ""{0}\{1}""", devId, dirName))
        ' Returns dirName as given, whatever the tool printed.
        Return dirName
    End Function

    Public Sub FillMscSearchPath(ByVal txtMscPath As TextBox)
        Using fld As New FolderBrowserDialog
            With fld
                .Description = "Browse to desired ouput directory."
                .RootFolder = Environment.SpecialFolder.MyComputer
                .ShowDialog()
                ' A cancelled dialog leaves SelectedPath empty, so the text box keeps its value.
                If .SelectedPath <> "" Then
                    txtMscPath.Text = .SelectedPath
                End If
            End With
        End Using
    End Sub
    Private ReadOnly Property DeviceFound(ByVal cmbDeviceList As ComboBox) As Boolean
        Get
            Select Case cmbDeviceList.Items.Count
                Case Is < 1
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property

    Public Sub ShowDeviceInfo(ByVal DeviceID As Integer)
        MessageBox.Show(devInfo(DeviceID), "WPD Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Process Functions"

    Public Sub wpdRequest(ByVal arguments As String)
        wpdDataList.Clear()
        Dim thisProcess As New Process
        With thisProcess

            Try
                With thisProcess.StartInfo
                    .WindowStyle = ProcessWindowStyle.Hidden
                    .UseShellExecute = False
                    .CreateNoWindow = True
                    .FileName = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Engines\WMDMCMD.exe")
                    .RedirectStandardOutput = True
                    .RedirectStandardError = True
                    AddHandler thisProcess.Exited, AddressOf ProcessCleanup
                    AddHandler thisProcess.OutputDataReceived, AddressOf DataOut
                End With
                .StartInfo.Arguments = arguments
                .Start()
                .BeginOutputReadLine()
                ' When output is read asynchronously, the parameterless WaitForExit also waits for
                ' the output stream to end, so wpdDataList is complete when it returns.
                .WaitForExit()
                .EnableRaisingEvents = True
            Catch ex As Exception
                ' Logs whatever output had arrived before the failure, then detaches the handlers
                ' and closes the process.
                ErrorLogger(ex, ListToString(wpdDataList))
                ProcessCleanup(thisProcess, EventArgs.Empty)
            End Try

        End With
    End Sub

    Private Sub DataOut(ByVal sender As Object, ByVal e As System.Diagnostics.DataReceivedEventArgs)
        ' Nothing, which marks the end of the stream, compares equal to "" in VB and is skipped
        ' along with blank lines.
        If e.Data <> "" Then
            ' Adds a space after every colon, e.g. "Model:X" becomes "Model: X".
            Dim thisline As String = e.Data.Replace(":", ": ")
            wpdDataList.Add(thisline)
        End If
    End Sub

    Private Sub ProcessCleanup(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender must be a Process, or the cast throws InvalidCastException.
        Dim ps As Process = CType(sender, Process)
        RemoveHandler ps.Exited, AddressOf ProcessCleanup
        RemoveHandler ps.OutputDataReceived, AddressOf DataOut
        ps.EnableRaisingEvents = False
        ps.Close()
    End Sub

#End Region

End Module
End Namespace
