Imports System.Threading
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32

Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    Private WithEvents durationProgresslTimer As System.Timers.Timer

    ''' <summary>
    ''' Fills source listview with item and with subitems if item is a file otherwise
    ''' item only is added if its address was parsed
    ''' </summary>
    ''' <param name="SelectedText"></param>
    ''' <remarks></remarks>
    Private Sub FillList(Optional ByVal SelectedText As String = "")
        lstFileNames.Items.Clear()

        Dim sPath As String, sItem As String

        If SelectedText = "" Then sPath = cmbSrcPath.Text Else sPath = SelectedText
        If sPath = "" Then Exit Sub

        Try
            ' The length checks short-circuit before Directory.Exists. Anything that is not an
            ' existing folder of 1 to 255 characters is treated as a web address.
            If sPath.Length >= 1 AndAlso sPath.Length <= 255 AndAlso Directory.Exists(sPath) Then
                StartWait("Searching for: " & sPath)
                ' This runs before the extension loop, so listFiles is an array even when
                ' srcFileTypes is empty.
                listFiles = Directory.GetFiles(CurDir(), "XYZ123.2S57", SearchOption.TopDirectoryOnly) 'put something into array since IDS cant handle null
                For x As Integer = 0 To srcFileTypes.GetUpperBound(0)
                    ' Each extension replaces listFiles, so its items are added before the next
                    ' pattern runs. For example, an extension of ".avi" gives the pattern "*.avi".
                    listFiles = Directory.GetFiles(sPath, "*" & srcFileTypes(x), SearchOption.TopDirectoryOnly)
                    For i As Integer = 0 To listFiles.GetUpperBound(0)
                        sItem = listFiles(i)
                        ' The full path fills both the address column and the process-path column.
                        ' Web items add a fourth column for file size.
                        lstFileNames.Items.Add(New ListViewItem(New String() {Path.GetFileName(sItem), sItem, sItem}))
                    Next
                Next
                ' The path is saved to the combo only after the folder has been listed.
                AddOutSrcItem(cmbSrcPath, sPath)
                EndWait()
            Else 'probably a web address so attempt to add file info from web
                StartWait("Searching for: " & sPath)

                'since reading from web might take a while put in background thread
                Dim params As New ArrayList()
                ' The thread receives an ArrayList with the address at index 0 and the LinkType at
                ' index 1.
                Dim dnlThr As New Thread(AddressOf SetDownloadInfo)
                dnlThr.Name = "Download"
                params.Add(sPath)

                Select Case WhereIsThisFile(sPath)
                    Case LinkType.A_YouTube
                        params.Add(LinkType.A_YouTube) : dnlThr.Start(params)
                    Case LinkType.C_RemoteFile
                        params.Add(LinkType.C_RemoteFile) : dnlThr.Start(params)
                    ' No thread is started here, so the wait is ended at once and the list stays
                    ' empty.
                    Case LinkType.D_LocalNoAccess
                        EndWait()
                    Case Else
                        EndWait()
                End Select

            End If
        Catch ex As DirectoryNotFoundException
            ErrorLogger(ex, "")
        Catch ex As UriFormatException
            ErrorLogger(ex, "")
            ' On a bad address, a plain text item is added in place of file rows.
            lstFileNames.Items.Add("Item could not be found!")
        Catch ex As Net.WebException
            ErrorLogger(ex, "")
            lstFileNames.Items.Add("Item could not be found!")
        End Try
    End Sub

    Private Sub SetDownloadInfo(ByVal LinkAndAddress As Object)
        Dim params As ArrayList = DirectCast(LinkAndAddress, ArrayList)
        Try
            Dim dInfo As New DownloadInfo(params(0).ToString, params(1))
            ' If the form has no handle, Invoke would throw, so the result is dropped.
            If Me.IsHandleCreated Then
                Me.Invoke(New dnldUpdate_Invoker(AddressOf Me.dnldUpdate), New Object() {dInfo.DisplayName, dInfo.AbsolutePath, dInfo.ProcessPath, dInfo.FileSize.ToString()})
            End If
        Catch ex As Net.WebException
            ' EndWait touches controls, so it is marshalled to the UI thread before the message is
            ' shown.
            Me.Invoke(New errorThrown_Invoker(AddressOf Me.errorThrown))
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub errorThrown()
        EndWait()
    End Sub

    ''' <summary>
    ''' Called when yt or remote file information is returned
    ''' </summary>
    ''' <param name="displayName">file's name with no path and no file extension</param>
    ''' <param name="LinkOrFullpath">Media Address (Link or full path)</param>
    ''' <param name="ProcessPath">Path that process will look for and handle the media address</param>
    ''' <param name="FileSize">File size if available.  If zero string then file size is unavailable</param>
    Private Sub dnldUpdate(ByVal displayName As String, ByVal LinkOrFullpath As String, ByVal ProcessPath As String, ByVal FileSize As String)
        ' The result arrives after FillList has returned, so anything added in the meantime is
        ' cleared.
        lstFileNames.Items.Clear()
        lstFileNames.Items.Add(New ListViewItem(New String() {displayName, LinkOrFullpath, ProcessPath, FileSize}))
        AddOutSrcItem(cmbSrcPath, "")
        EndWait()
    End Sub

    ''' <summary>
    ''' Starts wait control and keeps source combobox disabled until wait has been canceled
    ''' </summary>
    ''' <param name="onMsg">Information to display, ex. "Searching for " & path & " ..." </param>
    Private Sub StartWait(ByVal onMsg As String)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' This keeps a second search from starting while one is still running.
        cmbSrcPath.Enabled = False
        btnRefresh.Enabled = False
        With WaitControl
            .Text = onMsg
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Ends wait control and re-enables source combobox
    ''' </summary>
    ''' <param name="ExtraWork">Call with any thread that is to be canceled if possible</param>
    Private Sub EndWait(Optional ByVal ExtraWork As Object = Nothing)
        Windows.Forms.Cursor.Current = Cursors.Default
        cmbSrcPath.Enabled = True
        btnRefresh.Enabled = True

        With WaitControl
            .Visible = False
            .Text = ""
        End With

        If ExtraWork IsNot Nothing Then
            If TypeOf ExtraWork Is Thread Then
                Dim trd As Thread = CType(ExtraWork, Thread)
                ' Only a live Thread is aborted; other objects are ignored.
                If trd.IsAlive Then trd.Abort()
            End If
        End If
        ExtraWork = Nothing
    End Sub

    ''' <summary>
    ''' sets source for output file read from clicked button
    ''' </summary>
    Private Sub SrcOutputDir(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewSrcFlderTSMnuItem.Click, tsBnSrcFldr.Click, btnSrcPath.Click, cmdOutputDir.Click
        Dim fbd As New FolderBrowserDialog
        With fbd
            .Description = "Browse to desired ouput directory."
            ' The sender's Name picks the branch, so these control names must stay distinct.
            Select Case sender.name
                Case cmdOutputDir.Name : .SelectedPath = cmbOutputPath.Text
                    .ShowDialog()
                    If .SelectedPath <> "" Then AddOutSrcItem(cmbOutputPath, .SelectedPath)
                    cmbOutputPath.Focus()

                Case btnSrcPath.Name, NewSrcFlderTSMnuItem.Name, tsBnSrcFldr.Name
                    .SelectedPath = cmbSrcPath.Text
                    .Description = String.Format("Browse to folder that contains your media files.  Acceptable file types are: {0}", strFileTypes(srcFileTypes))
                    .ShowDialog()
                    ' In this single-line If, both the Clear and the FillList run only when a path
                    ' was chosen.
                    If .SelectedPath <> "" Then lstFileNames.Items.Clear() : FillList(.SelectedPath)
                    cmbSrcPath.Focus()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Used to select or unselect items in list view
    ''' </summary>
    Private Sub cmdSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click, cmdSelNone.Click
        ' The tag is set only while the loops below change the selection, and it is cleared
        ' afterwards.
        cmdSelAll.Tag = "CancelEvent"
        If sender.name = cmdSelAll.Name Then
            If lstFileNames.Focused = False Then lstFileNames.Focus() 'this was added 11/26/2013, added visual indication alone was not enough
            For Each li As ListViewItem In lstFileNames.Items
                li.Selected = True
            Next
        Else
            For Each li As ListViewItem In lstFileNames.Items
                li.Selected = False
            Next
        End If
        cmdSelAll.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Checks to see what run button was selected
    ''' Then calls for background worker to be started with said information
    ''' </summary>
    Private Sub cmdGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnGo.Click, cmdGo.Click
        If OutputPathNotValid() Then Exit Sub
        ' This check comes before the stopwatch and timer start, so nothing is timed when the grid
        ' is empty.
        If DG1.Rows.Count < 1 Then MessageBox.Show("No files in encode list!  Please add at least one file from source list.", "File error", MessageBoxButtons.OK, MessageBoxIcon.Information) : lstFileNames.Focus() : Exit Sub

        TotalTimeSw = Stopwatch.StartNew()
        durationProgresslTimer = New System.Timers.Timer(1000)
        With durationProgresslTimer
            ' Setting this makes Elapsed fire on the UI thread, once every 1000 ms, so the handler
            ' can touch controls directly.
            .SynchronizingObject = Me
            .Start()
        End With

        If chkShowExtPro.Checked Then WindowType = ProcessWindowStyle.Normal Else WindowType = ProcessWindowStyle.Hidden
        ' This disables the run buttons before RunWorkerAsync. A second click while the worker is
        ' busy would otherwise make RunWorkerAsync throw InvalidOperationException.
        clearall()
        Dim RunOneOrAll As Object = sender.Name
        If RunOneOrAll = tsBtnGo.Name OrElse RunOneOrAll = cmdGo.Name Then
            ' The order matters because DoWork reads the output path from index 0 and the command
            ' from index 1.
            Dim Params() As String = {cmbOutputPath.Text, "RunOne"}
            runJobsBGW.RunWorkerAsync(Params) 'runs bgw
        ElseIf RunOneOrAll = tsBtnGoAll.Name Then
            Dim Params() As String = {cmbOutputPath.Text, "RunAll"}
            runJobsBGW.RunWorkerAsync(Params) 'runs bgw
        End If
    End Sub

    ''' <summary>
    ''' Clears previous requests and sets form to appropriate state while jobs are running
    ''' </summary>
    Private Sub clearall()
        ' Process IDs from the previous run are dropped before new jobs start.
        processesRunning.Clear()
        cmdGo.Enabled = False : cmdMoveUp.Enabled = False : cmdMoveDn.Enabled = False
        cmdOutputDir.Enabled = False : cmbOutputPath.Enabled = False
        tsBtnGo.Enabled = False : tsBtnGoAll.Enabled = False
        BGW1_IsWorking = True

        processStoppedByUser = False
        EP1.Clear()
        JobsCompleted = 0
        EP1.Tag = 0
        MyConst.flist.Clear()
    End Sub

    Private Sub PreviewClip(ByVal fileName As String)
        Try
            ' Nothing plays unless a source item is selected, whatever fileName holds.
            If lstFileNames.SelectedItems.Count = 0 Then Exit Sub
            ' "System" is matched without regard to case or surrounding spaces and opens the file
            ' through ProcessStarter. Any other value is run as a program with the quoted file
            ' name.
            If UCase(Trim(MediaPlayer)) = UCase("System") Then
                ProcessStarter(fileName)
            Else
                Shell(MediaPlayer & Space(1) & addQuotes(fileName), AppWinStyle.NormalFocus)
            End If

        Catch ex As Exception 'Interaction.Shell may return runtime exception handler
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub prgStatus(ByVal dgRow As DataGridViewRow, ByVal passNum As String)
        DG1.CurrentCell = dgRow.Cells(0) : dgRow.Selected = True

        lblFileName.Text = "File Name:  " & dgRow.Cells("Filename").Value
        ' This gives, for example, "Clip:  3 of 10" followed by two spaces and passNum.
        lblClip.Text = "Clip:  " & dgRow.Cells("Clip").Value & " of " & DG1.RowCount & Space(2) & passNum
    End Sub


    Private Sub projectSelector(ByVal dr As ToolStripMenuItem)
        projectItemClicked(dr, Nothing)
    End Sub

#Region "Background Worker"

    ''' <summary>
    ''' Runs on the worker thread. args(0) is the output path and args(1) is "RunOne" or "RunAll";
    ''' any other command does nothing.
    ''' </summary>
    Private Sub runJobsBGW_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'runWorkByTime: http://msdn.microsoft.com/en-us/library/3t9t0f4c.aspx
        Dim args() As String = e.Argument
        Dim outputPath As String = args(0)
        Dim runCommand As String = args(1) ' RunOne or RunAll

        Select Case runCommand
            Case "RunOne" : runJob(outputPath)
            Case "RunAll"
                For Each item As ToolStripMenuItem In tsmiProjects.DropDownItems
                    ' Invoke blocks until projectSelector returns on the UI thread, so runJob only
                    ' starts after that project has been loaded into the grid. Projects run in
                    ' menu order.
                    DG1.Invoke(New projectSelector_Invoker(AddressOf projectSelector), New Object() {item})
                    runJob(outputPath)
                Next
        End Select
    End Sub

#End Region

End Class
End Namespace
