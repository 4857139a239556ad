' Shows the console output of an external process in its own window, one window per run. pView
' takes an already started process, creates a ProcessViewer for it, and picks a source by process
' name. For ffmpeg it streams standard error lines. For comskip it follows the log file through a
' FileSystemWatcher. Text from background events reaches the text box through Invoke. Each window
' registers in a shared collection, and it refuses to close while the process in its Tag still
' runs.
Imports System.IO

Namespace Encode_It
Public Class ProcessViewer

    Private Sub ProcessViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Registering here lets CloseAllWindows in any viewer reach every viewer opened so far.
        MyConst.pViewersFrms.Add(Me)
    End Sub

    Private Sub ProcessViewer_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If the Proccess is still running then disable closing
        Dim exInst As Process = Me.Tag
        ' Tag holds the process set by pView, so any close request is refused until that process
        ' has exited.
        If exInst.HasExited = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub CloseAllWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllWindows.Click
        ' Viewers whose process still runs cancel their own closing, so only finished ones
        ' actually close.
        For Each runningWindow As Form In MyConst.pViewersFrms
            runningWindow.Close()
        Next
    End Sub
End Class

Public Class pView

    Private logPath As String = "", logDest As String = "", rtText As String = ""
    Private logFSW As New IO.FileSystemWatcher
    Dim comskipReader As IO.StreamReader
    ''' <summary>
    ''' Makes the watcher's Changed events and the Exited handler take turns, so the reader is never
    ''' opened, read or disposed by both at once.
    ''' </summary>
    Private ReadOnly logLock As New Object
    Dim proCess As New System.Diagnostics.Process
    Dim mFrm As Form, pFrm As Form = New ProcessViewer, RichTextBox1 As TextBox
    Private WithEvents btn1 As Button

    Private Sub ShowFrm(ByVal name As String)
        If IsNothing(mFrm) Then Exit Sub
        ' Controls are looked up by name; assigning btn1, which is declared WithEvents, hooks
        ' btn1_Click.
        RichTextBox1 = pFrm.Controls("RichTextBox1")
        btn1 = pFrm.Controls("btn1")
        pFrm.Text = name & " Console Output - " & MyConst.ActiveProjectName & " - Clip# " & MyConst.ActiveClipNum & " (" & MyConst.ActiveClipName & ")"
        pFrm.StartPosition = FormStartPosition.Manual
        pFrm.Location = New Point(mFrm.Location.X + 20, mFrm.Location.Y + 20)
        pFrm.Show(mFrm)
    End Sub

    Public Sub New(ByVal log As String, ByVal dest As String, ByVal pro As Process, ByVal frm As Form)
        logPath = log
        logDest = dest
        proCess = pro
        pFrm.Tag = pro
        mFrm = frm
        processScanner()
    End Sub

    Public Sub processScanner()

        Try
            ' Reading ProcessName throws once the process has exited; that failure, like any
            ' other, goes to ErrorLogger.
            If proCess.ProcessName = "ffmpeg" Then

                If IsNothing(mFrm) = False Then mFrm.Invoke(New ShowFrm_Invoker(AddressOf ShowFrm), New Object() {proCess.ProcessName})
                AddHandler proCess.ErrorDataReceived, AddressOf SortOutputHandler
                SetConsoleStr = String.Empty
                ' Asynchronous reading needs standard error redirected at start; each line then
                ' raises SortOutputHandler off the UI thread.
                proCess.BeginErrorReadLine()

            ElseIf proCess.ProcessName = "comskip" Then

                If IsNothing(mFrm) = False Then mFrm.Invoke(New ShowFrm_Invoker(AddressOf ShowFrm), New Object() {proCess.ProcessName})
                logFSW.Path = My.Computer.FileSystem.GetFileInfo(logPath).DirectoryName
                logFSW.Filter = Path.GetFileName(logPath)
                logFSW.NotifyFilter = (NotifyFilters.Size Or NotifyFilters.LastWrite Or NotifyFilters.LastAccess)

                AddHandler logFSW.Changed, AddressOf logFSW_Changed
                logFSW.EnableRaisingEvents = True
                AddHandler proCess.Exited, AddressOf comskip_Exited
                proCess.EnableRaisingEvents = True

            End If

        Catch ex As Exception
            ErrorLogger(ex, "processScanner")
        End Try
    End Sub

    Private Sub SortOutputHandler(ByVal sendingProcess As Object, _
            ByVal outLine As DataReceivedEventArgs)
        Dim outstr As String = outLine.Data
        ' RichTextBox1 is set only when ShowFrm ran, which needs an owner, so the same check
        ' guards it.
        If IsNothing(mFrm) = False Then RichTextBox1.Invoke(New MoInfo_Change_Invoker(AddressOf MoInfo_Change), New Object() {outstr})
        SetConsoleStr = outstr
    End Sub

    Private Sub MoInfo_Change(ByVal str As String)
        RichTextBox1.AppendText(str & vbCrLf)
    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        Try
            ' An empty text box makes SetText throw ArgumentNullException, which is ignored.
            My.Computer.Clipboard.SetText(RichTextBox1.Text, TextDataFormat.UnicodeText)
        Catch ex As ArgumentNullException

        End Try
    End Sub

    Private Sub comskip_Exited(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncLock logLock
            ' Watching already stopped means the end marker was handled and the log was moved.
            If logFSW.EnableRaisingEvents = False Then Exit Sub
            ' SyncLock is reentrant. With no reader yet, the first call only opens the file and
            ' the second reads all of it.
            If IsNothing(comskipReader) AndAlso File.Exists(logPath) Then logFSW_Changed(Nothing, Nothing)
            If IsNothing(comskipReader) = False Then logFSW_Changed(Nothing, Nothing)
            ' Still watching here means the end marker never appeared, so the file is released
            ' without being moved.
            If logFSW.EnableRaisingEvents Then
                RemoveHandler logFSW.Changed, AddressOf logFSW_Changed
                logFSW.EnableRaisingEvents = False
                If IsNothing(comskipReader) = False Then comskipReader.Dispose()
            End If
        End SyncLock
    End Sub

    Private Sub logFSW_Changed(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs)
        SyncLock logLock
            If logFSW.EnableRaisingEvents = False Then Exit Sub
            If IsNothing(comskipReader) Then
                ' The first change only opens the file, shared so comskip can keep writing; text
                ' is read from offset zero on the next change.
                comskipReader = New IO.StreamReader(New FileInfo(logPath).Open(FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Else

                Dim newText As String = comskipReader.ReadToEnd()
                rtText &= newText
                If IsNothing(mFrm) = False Then RichTextBox1.Invoke(New MoInfo_Change_Invoker(AddressOf MoInfo_Change), New Object() {newText})

                ' Searching the accumulated text still finds the marker when a read splits it.
                If rtText.Contains("Time at end of run:") Then
                    RemoveHandler logFSW.Changed, AddressOf logFSW_Changed
                    logFSW.EnableRaisingEvents = False
                    ' Closing the reader releases its handle before the log is moved.
                    comskipReader.Close()
                    comskipReader.Dispose()
                    Try
                        File.Move(logPath, logDest)
                    Catch ex As IOException When File.Exists(logPath) AndAlso File.Exists(logDest)
                        ' A log that an earlier run left at the destination is replaced.
                        File.Delete(logDest)
                        File.Move(logPath, logDest)
                    End Try
                End If
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Control.Invoke uses these to run updates from process and watcher events on the UI thread.
    ''' </summary>
    Private Delegate Sub ShowFrm_Invoker(ByVal name As String)
    Private Delegate Sub MoInfo_Change_Invoker(ByVal str As String)

End Class
End Namespace
