Imports System.IO

Namespace Encode_It
Public Class ProcessConsole
    
    ''' <summary>
    ''' Matches UpdateConsole so output lines can be marshalled onto the UI thread.
    ''' </summary>
    Private Delegate Sub UpdateConsole_Invoker(ByVal OuputData As String)

    Private Sub ProcessConsole_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Subscribed on Load and removed only on close; hiding the form keeps it receiving output.
        RemoveHandler ConsoleData.DataRecieved, AddressOf CallUpdate
    End Sub

    Private Sub ProcessConsole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler ConsoleData.DataRecieved, AddressOf CallUpdate
    End Sub

    Private Sub CallUpdate(ByVal OutputData As String)
        If TextBoxReady Then
            ' DataRecieved is raised on process or watcher threads, so the append runs through
            ' Invoke. The handle check avoids Invoke failing before the text box is created.
            txtConsoleOutput.Invoke(New UpdateConsole_Invoker(AddressOf UpdateConsole), OutputData)
        End If
    End Sub

    Private Sub UpdateConsole(ByVal OuputData As String)
        txtConsoleOutput.AppendText(OuputData & vbNewLine)
    End Sub

    Private Sub btnCopyToClpBrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClpBrd.Click
        If Not String.IsNullOrEmpty(txtConsoleOutput.Text) Then
            My.Computer.Clipboard.SetText(txtConsoleOutput.Text)
        End If
    End Sub

    Public Sub Clear()
        txtConsoleOutput.Clear()
    End Sub

    Public Property ConsoleText() As String
        Get
            Return txtConsoleOutput.Text
        End Get
        Set(ByVal value As String)
            txtConsoleOutput.Text = value
        End Set
    End Property

    Private ReadOnly Property TextBoxReady() As Boolean
        Get
            Return Not IsNothing(txtConsoleOutput) AndAlso txtConsoleOutput.IsHandleCreated
        End Get
    End Property

    Private Sub btnHide_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHide.Click
        ' Stored in settings so the console stays hidden later on, not just for this run.
        My.Settings.sShowExtPro = False
        Me.Hide()
    End Sub
End Class

Public Module ConsoleData

    Friend Event DataRecieved(ByVal OutputData As String)
    Private iConsoleStr As String
    Private logOriginalPath As String
    Private logDestPath As String
    Private iProcess As Process

    ''' <summary>
    ''' The process and log paths are handed to a GetProcessData made here, which keeps them, so a
    ''' later Start does not change what earlier handlers read. With the default empty paths, the
    ''' log is never moved.
    ''' </summary>
    Public Sub Start(ByVal thisProcess As Process, Optional ByVal OriginalLogPath As String = "", Optional ByVal DestLogPath As String = "")
        logOriginalPath = OriginalLogPath
        logDestPath = DestLogPath
        iProcess = thisProcess
        Dim thrdProcessScan As New Threading.Thread(AddressOf New GetProcessData().ProcessScanner)
        thrdProcessScan.IsBackground = True
        thrdProcessScan.Start()
    End Sub

    Public ReadOnly Property ConsoleStr() As String
        Get
            Return iConsoleStr
        End Get
    End Property
    ''' <summary>
    ''' The one writer of ConsoleStr; the older viewers (pView, clsProcessViewer) feed it too.
    ''' </summary>
    Friend WriteOnly Property SetConsoleStr() As String
        Set(ByVal value As String)
            iConsoleStr = value
            ' Raised on the caller's thread, not the UI thread.
            RaiseEvent DataRecieved(value)
        End Set
    End Property

    Private Class GetProcessData
        Private logFSW As FileSystemWatcher = New FileSystemWatcher
        Private comskipReader As StreamReader
        ' Copied from the module when Start makes this object.
        Private ReadOnly logOriginalPath As String = ConsoleData.logOriginalPath
        Private ReadOnly logDestPath As String = ConsoleData.logDestPath
        Private ReadOnly iProcess As Process = ConsoleData.iProcess

        ' Run on its own thread, this attaches all handlers. The thread then ends, and the handlers
        ' keep the object alive.
        Public Sub ProcessScanner()
            Try
                ' The tool is told by the started file's name without its extension (Mono's
                ' ProcessName may name an interpreter). Any name other than these two gets no
                ' output handling.
                Dim tool As String = IO.Path.GetFileNameWithoutExtension(iProcess.StartInfo.FileName).ToLower
                If tool = "ffmpeg" Then
                    AddHandler iProcess.ErrorDataReceived, AddressOf ffmpegOutputHandler
                    AddHandler iProcess.Exited, AddressOf stopffmpeg
                    iProcess.EnableRaisingEvents = True
                    ' Needs RedirectStandardError on the caller's start info. If it is missing,
                    ' this throws, and the exception is logged below.
                    iProcess.BeginErrorReadLine()
                ElseIf tool = "comskip" Then
                    AddHandler iProcess.Exited, AddressOf stopComskip
                    AddHandler logFSW.Changed, AddressOf ComskipOutputHandler
                    iProcess.EnableRaisingEvents = True
                    logFSW.Path = My.Computer.FileSystem.GetFileInfo(logOriginalPath).DirectoryName
                    logFSW.Filter = Path.GetFileName(logOriginalPath)
                    logFSW.NotifyFilter = NotifyFilters.LastWrite Or NotifyFilters.Size Or NotifyFilters.LastAccess
                    logFSW.EnableRaisingEvents = True
                End If
            Catch ex As Exception
                ErrorLogger(ex, "")
            End Try
        End Sub
        Private Sub ffmpegOutputHandler(ByVal sendingProcess As Object, ByVal outLine As DataReceivedEventArgs)
            Try
                ' Forwarded even when Data is Nothing at end of stream, which shows as an empty
                ' line.
                SetConsoleStr = outLine.Data
                If Not IsNothing(outLine.Data) Then
                    ' Contains is case-sensitive. Only the last matching line is kept.
                    If outLine.Data.Contains("Incorrect frame rate") OrElse outLine.Data.Contains("no such file or directory") OrElse outLine.Data.Contains("Unknown target") OrElse outLine.Data.Contains("Unknown encoder") OrElse outLine.Data.Contains("unrecognized option") OrElse outLine.Data.Contains("Error while opening") OrElse outLine.Data.Contains("Output file does not") OrElse outLine.Data.Contains("Frame size must") Then
                        exceptionHolder = New ffmpegOptionsException("ffmpeg error: " & outLine.Data)
                    End If
                End If
            Catch ex As NullReferenceException

            Catch ex As InvalidOperationException

            End Try
        End Sub

        ' The watcher's threads and the Exited thread share the one log reader, so these two
        ' handlers run one at a time (a lock on this object around each body).
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)>
        Private Sub ComskipOutputHandler(ByVal sender As Object, ByVal e As FileSystemEventArgs)
            Try
                If IsNothing(comskipReader) Then
                    ' The first change only opens the reader. It starts at position 0, so earlier
                    ' text comes with the next read. ReadWrite sharing lets comskip keep writing.
                    comskipReader = New StreamReader(New FileInfo(logOriginalPath).Open(FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                Else
                    ' The reader's position persists, so each read returns only newly appended
                    ' text.
                    SetConsoleStr = comskipReader.ReadToEnd
                End If
            Catch nullex As NullReferenceException

            Catch inopex As InvalidOperationException

            End Try
        End Sub

        Private Sub stopffmpeg(ByVal sender As System.Object, ByVal e As System.EventArgs)
            RemoveHandler iProcess.ErrorDataReceived, AddressOf ffmpegOutputHandler
            RemoveHandler iProcess.Exited, AddressOf stopffmpeg
            iProcess.EnableRaisingEvents = False
        End Sub

        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)>
        Private Sub stopComskip(ByVal sender As System.Object, ByVal e As System.EventArgs)
            RemoveHandler logFSW.Changed, AddressOf ComskipOutputHandler
            RemoveHandler iProcess.Exited, AddressOf stopComskip
            iProcess.EnableRaisingEvents = False
            logFSW.EnableRaisingEvents = False
            ' The reader is opened by the log's first change; a short scan can end before that.
            If Not IsNothing(comskipReader) Then
                comskipReader.Close()
                comskipReader.Dispose()
            End If
            logFSW.Dispose()
            ' An exact string comparison. Identical paths leave the log where it is. A log that an
            ' earlier run left at the destination makes File.Move fail, and is then replaced.
            If logOriginalPath <> logDestPath Then
                Try
                    File.Move(logOriginalPath, logDestPath)
                Catch ex As IOException When File.Exists(logOriginalPath) AndAlso File.Exists(logDestPath)
                    File.Delete(logDestPath)
                    File.Move(logOriginalPath, logDestPath)
                End Try
            End If
        End Sub
    End Class
End Module
End Namespace
