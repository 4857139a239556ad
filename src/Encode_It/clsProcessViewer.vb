' Shows the console output of an ffmpeg or comskip process in a viewer window owned by a given
' main form. pStart builds a clsProcessViewer on a background thread. Its constructor calls
' processScanner, which picks a path by process name. For ffmpeg it streams standard error lines
' into the window, and for comskip it watches the log file and appends text as the file grows.
' Showing the window and appending text are passed to the UI thread through Invoke, and on exit
' the matching stop handler detaches the events and, for comskip, releases the log and moves it.
Imports System.IO
Imports System.Text
Imports System.Threading

Namespace Encode_It
Public Class pStart
    Dim logpath As String
    Dim logDest As String
    Dim pro As Process
    Dim mFrm As Form
    Dim pInfo As String
    Public Sub New(ByVal pro1 As Process, ByVal frm As Form, ByVal ProcessInfo As String, Optional log As String = "", Optional dest As String = "")

        logpath = log
        logDest = dest
        pro = pro1
        mFrm = frm
        pInfo = ProcessInfo

        ' Building the viewer on its own thread keeps the caller from blocking, and as a
        ' background thread it does not keep the application alive.
        Dim t As New Thread(AddressOf thrdCallProcessViewer)

        t.IsBackground = True
        t.Start()

    End Sub
    Private Sub thrdCallProcessViewer()

        Dim pViewer As New clsProcessViewer(logpath, logDest, pro, mFrm, pInfo)


    End Sub
End Class
Public Class clsProcessViewer
    Dim logOriginalPath As String = ""
    Dim logDestPath As String = ""
    Dim rtText As String = ""
    Dim logFSW As New FileSystemWatcher
    Dim comskipReader As StreamReader
    Dim proCess As New Process
    Dim mFrm As Form
    Dim pViewerFrm As Form = New frmProcessViewer
    Dim rtbOutput As TextBox
    Private WithEvents btn1 As Button
    Dim pInfo As String

    Public Sub New(ByVal log As String, ByVal dest As String, ByVal pro As Process, ByVal frm As Form, ByVal ProcessInfo As String)
        logOriginalPath = log
        logDestPath = dest
        proCess = pro
        mFrm = frm
        pInfo = ProcessInfo

        processScanner()

    End Sub
    Private Sub ShowFrm(ByVal name As String)
        ' Without a handle on the main form the window is not shown and rtbOutput stays Nothing,
        ' so later appends throw NullReferenceException, which the handlers swallow.
        If mFrm.IsHandleCreated = False Then Return
        rtbOutput = pViewerFrm.Controls.Item("RichTextBox1")
        rtbOutput.Text = pInfo
        btn1 = pViewerFrm.Controls.Item("btn1")
        pViewerFrm.Text = name & " Console Output - " & ActiveProjectName & " - Clip# " & ActiveClipNum & " (" & ActiveClipName & ")"
        pViewerFrm.StartPosition = FormStartPosition.Manual
        ' Places the window 20 pixels right of and below the main form, and shows it as owned by
        ' that form.
        pViewerFrm.Location = New Point(mFrm.Location.X + 20, mFrm.Location.Y + 20)
        pViewerFrm.Show(mFrm)
    End Sub

    Public Sub processScanner()

        Try
            If proCess.ProcessName = "ffmpeg" Then
                If Not IsNothing(mFrm) Then mFrm.Invoke(New ShowFrm_Invoker(AddressOf ShowFrm), proCess.ProcessName)
                AddHandler proCess.ErrorDataReceived, New System.Diagnostics.DataReceivedEventHandler(AddressOf SortOutputHandler)
                AddHandler proCess.Exited, New System.EventHandler(AddressOf stopffmpeg)
                SetConsoleStr = String.Empty
                proCess.EnableRaisingEvents = True
                ' BeginErrorReadLine needs the process to have been started with standard error
                ' redirected; otherwise it throws InvalidOperationException, which the Catch below
                ' logs.
                proCess.BeginErrorReadLine()

            ElseIf proCess.ProcessName = "comskip" Then
                If Not IsNothing(mFrm) Then mFrm.Invoke(New ShowFrm_Invoker(AddressOf ShowFrm), proCess.ProcessName)
                AddHandler proCess.Exited, New System.EventHandler(AddressOf stopComskip)
                AddHandler logFSW.Changed, New System.IO.FileSystemEventHandler(AddressOf logFSW_Changed)
                proCess.EnableRaisingEvents = True
                ' The watcher covers the log's folder, and the filter narrows it to the log's file
                ' name, so only that file raises Changed.
                logFSW.Path = My.Computer.FileSystem.GetFileInfo(logOriginalPath).DirectoryName
                logFSW.Filter = System.IO.Path.GetFileName(logOriginalPath)
                logFSW.NotifyFilter = System.IO.NotifyFilters.Size Or System.IO.NotifyFilters.LastWrite Or System.IO.NotifyFilters.LastAccess
                logFSW.EnableRaisingEvents = True
            End If

        Catch ex As Exception
            ErrorLogger(ex, "")
        End Try
        
    End Sub

    Private Sub SortOutputHandler(ByVal sendingProcess As Object, ByVal outLine As DataReceivedEventArgs)
        Try
            SetConsoleStr = outLine.Data
            If Not IsNothing(consoleStr) Then
                ' A line holding any of these ffmpeg messages stores an ffmpegOptionsException in
                ' exceptionHolder, and the line is still appended to the window.
                If consoleStr.Contains("Incorrect frame rate") OrElse consoleStr.Contains("no such file or directory") _
                        OrElse consoleStr.Contains("Unknown target") OrElse consoleStr.Contains("Unknown encoder") _
                        OrElse consoleStr.Contains("unrecognized option") OrElse consoleStr.Contains("Error while opening") _
                        OrElse consoleStr.Contains("Output file does not") OrElse consoleStr.Contains("Frame size must") Then exceptionHolder = New ffmpegOptionsException("ffmpeg error: " & consoleStr)
            End If
            ' This handler runs on a thread-pool thread, so the append goes through Invoke on the
            ' window's UI thread.
            If rtbOutput.IsHandleCreated Then rtbOutput.Invoke(New MoInfo_Change_Invoker(AddressOf MoInfo_Change), consoleStr)
        Catch ex As NullReferenceException
        Catch ex As InvalidOperationException
        End Try
    End Sub
    Private Sub MoInfo_Change(ByVal str As String)
        rtbOutput.AppendText((str & vbNewLine))
    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        Try
            ' Copies the whole console text to the clipboard, and an ArgumentNullException is
            ' ignored.
            My.Computer.Clipboard.SetText(rtbOutput.Text, TextDataFormat.UnicodeText)
        Catch ex As ArgumentNullException

        End Try
    End Sub
    Private Sub logFSW_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)
        Try
            If IsNothing(comskipReader) Then
                ' The first Changed event only opens the reader, shared for ReadWrite so comskip
                ' can keep writing. ReadToEnd continues from the reader's position, so with 100
                ' characters logged by the second event and 150 by the third, the window gets 100
                ' characters and then the remaining 50.
                comskipReader = New StreamReader(New FileInfo(logOriginalPath).Open(FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Else
                rtText = comskipReader.ReadToEnd
                If Not IsNothing(mFrm) Then
                    rtbOutput.Invoke(New MoInfo_Change_Invoker(AddressOf MoInfo_Change), rtText)
                End If
            End If
        Catch ex As NullReferenceException
        Catch ex As InvalidOperationException
        End Try
    End Sub


    Private Sub stopffmpeg(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Removes the handlers added in processScanner so no more ffmpeg lines reach the window.
        RemoveHandler proCess.ErrorDataReceived, New System.Diagnostics.DataReceivedEventHandler(AddressOf SortOutputHandler)
        RemoveHandler proCess.Exited, New System.EventHandler(AddressOf stopffmpeg)
        proCess.EnableRaisingEvents = False
    End Sub
    Private Sub stopComskip(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler logFSW.Changed, New System.IO.FileSystemEventHandler(AddressOf logFSW_Changed)
        RemoveHandler proCess.Exited, New System.EventHandler(AddressOf stopComskip)
        proCess.EnableRaisingEvents = False
        logFSW.EnableRaisingEvents = False
        ' The reader is closed and the watcher disposed before the move, so this class no longer
        ' holds the log open.
        If Not IsNothing(comskipReader) Then
            comskipReader.Close()
            comskipReader.Dispose()
        End If
        logFSW.Dispose()
        ' The log moves only when the two paths differ. A log that an earlier run left at the
        ' destination makes File.Move fail, and is then replaced.
        If logOriginalPath <> logDestPath Then
            Try
                File.Move(logOriginalPath, logDestPath)
            Catch ex As IOException When File.Exists(logOriginalPath) AndAlso File.Exists(logDestPath)
                File.Delete(logDestPath)
                File.Move(logOriginalPath, logDestPath)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Delegates for Control.Invoke, which runs the target on the control's UI thread.
    ''' </summary>
    Private Delegate Sub MoInfo_Change_Invoker(ByVal str As String)
    Private Delegate Sub ShowFrm_Invoker(ByVal name As String)

End Class
End Namespace
