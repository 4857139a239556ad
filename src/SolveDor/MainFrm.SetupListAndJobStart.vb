' Sets up the main form's controls and presets, fills the source file list, and starts and
' finishes the background encode run. SetupPresets reads or creates the static and user preset
' files, FindPresets parses them into MyConst.alStaticRW and alUserRW, and both lists then fill
' cmbPresets. FillList lists matching files from a folder, or hands a link to a "Download" thread
' whose SetDownloadInfo passes its result back to the UI thread through Invoke. cmdGo_Click checks
' the grid and the output folder, ClearAll resets the shared run state, and RunJobsBGW runs;
' process_Change and preProcessClear switch the progress display per stage, and
' runJobsBGW_RunWorkerCompleted restores the controls.
Option Strict On
Option Explicit On
Option Infer On

Imports Encode_It.YouTube
Imports System.IO
Imports System.Threading
Imports System.Timers
Imports System.ComponentModel
Imports System.Management
Imports System.Xml


Namespace Encode_It
Partial Friend Class MainFrm
    Inherits Form

#Region "Form Setup"
    ''' <summary>
    ''' Returns True when the caller must stop because the output path is unusable, and False when
    ''' the folder exists or the user has just created it. A usable path is recorded in
    ''' cmbOutputPath's list through AddOutSrcItem.
    ''' </summary>
    Private Function MovieDirectoryInvalid() As Boolean
        Dim uInDirText As String = cmbOutputPath.Text
        Dim invalidDirMsg As String = String.Format("Enter a valid output directory (i.e. C:\Video).", uInDirText)
        Dim notExistsMsg As String = String.Format("Directory '{0}' does not exists.{1}{1}Create it?", uInDirText, vbNewLine)
        If Directory.Exists(uInDirText) Then
            AddOutSrcItem(cmbOutputPath, uInDirText)
            Return False
        Else
            Dim dirMsg As String = ""
            ' Text of two characters or fewer, such as "C:" or an empty box, is rejected before
            ' any drive check.
            If uInDirText.Length <= 2 Then
                MessageBox.Show(invalidDirMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cmbOutputPath.Focus()
                Return True
            ElseIf uInDirText.Length >= 3 Then
                ' The root of the path, e.g. "D:\" from "D:\Video" (or "/" on Linux), is compared with
                ' the entries from GetLogicalDrives.
                Dim uGetDrive As String = Path.GetPathRoot(uInDirText)
                'If GetDrive is in drive list
                Dim ValidDrive As Boolean = Methods.IsInArrayLst(uGetDrive, New ArrayList(Directory.GetLogicalDrives))
                ' A relative entry such as "Video" has an empty root, which matches no logical
                ' drive and so gets the invalid-directory message rather than the offer to create
                ' it.
                If ValidDrive = True Then
                    dirMsg = notExistsMsg
                Else
                    dirMsg = invalidDirMsg
                End If
            End If
            ' The branch is picked by comparing the chosen message text, so each message string
            ' also serves as the case marker.
            If dirMsg = notExistsMsg Then
                Select Case MessageBox.Show(dirMsg, "Create Output Directory", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case DialogResult.Yes
                        ' After creation the path is recorded exactly as an existing folder would
                        ' be, and False lets the caller go on.
                        Directory.CreateDirectory(uInDirText)
                        AddOutSrcItem(cmbOutputPath, uInDirText)
                        Return False
                    Case DialogResult.No
                        cmbOutputPath.Focus() : cmbOutputPath.SelectAll()
                        Return True
                End Select
            ElseIf dirMsg = invalidDirMsg Then
                MessageBox.Show(dirMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cmbOutputPath.Focus() : cmbOutputPath.SelectAll()
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Places two buttons, builds the theme picker inside the theme menu, selects the first field
    ''' order and then runs InitControls.
    ''' </summary>
    Private Sub SetupMainFrmCtrls()
        btnAddPreset.Location = New Point(cmbPresets.Right, cmbPresets.Location.Y)
        btnShowCropPad.Location = New Point(121, 229)

        '------ Build theme selections ------
        With ts_miTheme
            Dim cboTmpThemes As ToolStripComboBox
            cboTmpThemes = New ToolStripComboBox("tsmi_ThemesComboBox")
            With cboTmpThemes
                .DropDownStyle = ComboBoxStyle.DropDownList

                Dim themes As Theme = New Theme()
                For Each themeItem As Theme In themes.Themes
                    .Items.Add(themeItem.ToString())
                Next

                ' With DropDownList style, setting Text selects the saved theme's entry when it is
                ' in the list.
                cboTmpThemes.Text = My.Settings.sActiveTheme
            End With

            .DropDownItems.Add(cboTmpThemes)

            ' The handler is attached only after the saved theme is shown, so filling the combo
            ' does not call pTheme.
            AddHandler cboTmpThemes.SelectedIndexChanged, AddressOf pTheme
        End With

        Dim ssettings As New Settings

        cmbFieldOrder.SelectedIndex = 0
        InitControls()
    End Sub

#End Region

#Region "Initiate Controls"

    ''' <summary>
    ''' Fills the bit rate list, loads or creates both preset files, parses them and selects the
    ''' saved default preset.
    ''' </summary>
    Private Sub SetupPresets()
        Dim pStaticPresetPath As String = Presets.PresetFullPath(Presets.PresetTypes.xmlStaticPresets)
        Dim pUserPresetPath As String = Presets.PresetFullPath(Presets.PresetTypes.xmlUserPresets)
        ' Order fixes the indexes: "Same Quality" is 0, "1:1 Copy" is 1, and values 2 to 31 sit at
        ' the index equal to their value. Then 300 to 9000 step 50 adds 175 more items, 207 in
        ' all. The list is filled before the default preset selects its bit rate in it.
        With cmbVideoBitrate
            .Items.Add("Same Quality")
            .Items.Add("1:1 Copy")
            For intCounter As Integer = 2 To 31
                .Items.Add(intCounter.ToString)
            Next intCounter
            For intIdx As Integer = 300 To 9000 Step 50

                .Items.Add(intIdx.ToString)
            Next
        End With
        ' CreateNewPreset deletes both files, so an existing user file is read before a missing
        ' static file is made.
        Dim pUserThere As Boolean = File.Exists(pUserPresetPath)
        If pUserThere Then Presets.UserPresets = My.Computer.FileSystem.ReadAllText(pUserPresetPath)
        If File.Exists(pStaticPresetPath) = True Then
            Presets.StaticPresets = My.Computer.FileSystem.ReadAllText(pStaticPresetPath)
        Else
            Presets.CreateNewPreset(Presets.PresetTypes.xmlStaticPresets)
        End If

        If Not pUserThere Then Presets.CreateNewPreset(Presets.PresetTypes.xmlUserPresets)

        ' The file texts are parsed here, and a file that fails to parse may be recreated at the
        ' user's choice.
        FindPresets(pStaticPresetPath, pUserPresetPath)
        ' Writes back what was read, restored or made, so both files are on disk.
        Presets.SavePresets()
        ' Static preset names are added first, so user presets always follow them in cmbPresets.
        cmbPresets.Items.AddRange(MyConst.alStaticRW.ToArray)
        cmbPresets.Items.AddRange(MyConst.alUserRW.ToArray)

        ActivePreset = My.Settings.sDefaultPreset
        ' A default no longer listed (a deleted user preset) selects the first preset instead.
        If cmbPresets.SelectedIndex < 0 Then ActivePresetIndex = frameJobType.A_NTSC_Wide
    End Sub

    ''' <summary>
    ''' Asks whether a preset file that failed to parse should be recreated; FindPresets acts on the
    ''' answer.
    ''' </summary>
    Private Function RestorePreset(ByVal filename As String) As DialogResult
        Return MessageBox.Show(String.Format("File '{0}' may be corrupted.  Restore '{0}' to default?", filename), String.Format("{0} Preset Restore", AppInfo.Name), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

    End Function

    ''' <summary>
    ''' Builds the static and user preset name lists, with one restore prompt per list that throws
    ''' an XmlException while being parsed.
    ''' </summary>
    Private Sub FindPresets(ByVal StaticPresetPath As String, ByVal UserPresetPath As String)
        Try
            MyConst.alStaticRW = New ArrayList(Presets.GetPresetList(Presets.PresetTypes.xmlStaticPresets))
        Catch ex As XmlException
            If RestorePreset(Path.GetFileName(StaticPresetPath)) = DialogResult.Yes Then
                Presets.CreateNewPreset(Presets.PresetTypes.xmlStaticPresets)
            End If
            ' The static list is read again whatever the answer, since the form needs the built-in
            ' presets.
            MyConst.alStaticRW = New ArrayList(Presets.GetPresetList(Presets.PresetTypes.xmlStaticPresets))
        End Try

        Try
            MyConst.alUserRW = New ArrayList(Presets.GetPresetList(Presets.PresetTypes.xmlUserPresets))
        Catch ex As XmlException
            If RestorePreset(Path.GetFileName(UserPresetPath)) = DialogResult.Yes Then
                Presets.CreateNewPreset(Presets.PresetTypes.xmlUserPresets)
                MyConst.alUserRW = New ArrayList(Presets.GetPresetList(Presets.PresetTypes.xmlUserPresets))
            Else
                ' Declining to restore the user file leaves an empty list, so cmbPresets shows
                ' only static presets.
                MyConst.alUserRW = New ArrayList
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Calls three CheckedChanged handlers once, with Nothing as event arguments, and builds DG1's
    ''' context menu.
    ''' </summary>
    Private Sub InitControls()
        chkDnrlce_CheckedChanged(DG1, Nothing)
        buildContextMenuForDG1()

        chkDuration_CheckedChanged(Me, Nothing)
        chkSendToWpd_CheckedChanged(Me, Nothing)
    End Sub

#End Region

#Region "Fills List"
    ' -------------------------------------------------------------------------------
    ' FillList
    ' -------------------------------------------------------------------------------
    Private Sub FillList(Optional ByVal SelectedText As String = "")
        ' The list and info labels are cleared first, so a search that finds nothing, or fails,
        ' leaves an empty list.
        LstFileNames.Items.Clear()
        ClearSelection(Item.B_InfoLabels)

        Dim uText As String
        ' A passed path takes precedence over the source combo's text; when both are empty nothing
        ' is searched.
        If SelectedText = "" Then
            uText = CmbSrcPath.Text
        Else
            uText = SelectedText
        End If
        If uText = "" Then Exit Sub
        Dim InputAddr As String
        Try
            ' Only an existing folder path of 1 to 255 characters is listed as a folder; any other
            ' text is treated as a link.
            If uText.Length >= 1 AndAlso uText.Length <= 255 AndAlso Directory.Exists(uText) Then

                StartWait("Searching for: " & uText)

                listFiles = Directory.GetFiles(Methods.CurDir(), "XYZ123.2S57", SearchOption.TopDirectoryOnly)

                'Scenario 1:  Fill List based on user edits
                For intIdx As Integer = 0 To Methods.srcFileTypes.GetUpperBound(0)
                    ' One search per entry of srcFileTypes, top folder only; for example an entry
                    ' ".avi" gives the pattern "*.avi".
                    listFiles = Directory.GetFiles(uText, "*" & Methods.srcFileTypes(intIdx), SearchOption.TopDirectoryOnly)
                    For intUpperBound As Integer = 0 To listFiles.GetUpperBound(0)
                        InputAddr = listFiles(intUpperBound)
                        With LstFileNames.Items
                            ' Columns are name, full path and path to process; for a local file
                            ' the last two are the same path, while dnldUpdate also fills a fourth
                            ' size column.
                            .Add(New ListViewItem(New String() {Path.GetFileName(InputAddr), InputAddr, InputAddr}))
                        End With
                    Next
                Next intIdx

                ' The folder is remembered in the source combo only after it has been listed.
                AddOutSrcItem(CmbSrcPath, uText)
                EndWait()
                Exit Sub
            Else

                StartWait("Searching for: " & uText)
                ' The worker's argument is the text at index 0 and its LinkType at index 1, the
                ' order SetDownloadInfo reads them in.
                Dim LinkAndType As New ArrayList
                Dim GetAddress As New Thread(AddressOf SetDownloadInfo) With {.Name = "Download"}
                LinkAndType.Add(uText)
                Select Case Methods.WhereIsThisFile(uText)
                    Case Methods.LinkType.A_YouTube
                        LinkAndType.Add(Methods.LinkType.A_YouTube)
                        GetAddress.Start(LinkAndType)

                    Case Methods.LinkType.C_RemoteFile
                        LinkAndType.Add(Methods.LinkType.C_RemoteFile)
                        GetAddress.Start(LinkAndType)

                    ' For unknown or other link types the thread is never started and the wait
                    ' display is simply ended.
                    Case Methods.LinkType.E_Unknown
                        EndWait()
                    Case Else
                        EndWait()
                        Exit Sub
                End Select
            End If
        Catch ex As DirectoryNotFoundException
            EndWait()
            Methods.ErrorLogger(ex, "")
        Catch ex As UriFormatException
            Methods.ErrorLogger(ex, "")
            LstFileNames.Items.Add("Item could not be found!")
        Catch ex As Net.WebException
            Methods.ErrorLogger(ex, "")
            LstFileNames.Items.Add("Item could not be found!")
        Catch ex As Exception
            ' The wait display is ended before the exception is rethrown, so the source controls
            ' are not left disabled.
            EndWait()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the "Download" thread: DownloadInfo is built from the link and its type, and the
    ''' result is handed to dnldUpdate on the UI thread.
    ''' </summary>
    Private Sub SetDownloadInfo(ByVal LinkAndAddress As Object)
        Dim LinkLst As ArrayList = CType(LinkAndAddress, ArrayList)

        Try
            Dim ThreadInfo As New DownloadInfo(LinkLst(0).ToString, CType(LinkLst(1), Methods.LinkType))

            ' Invoke throws when the form has no window handle, so without one the result is
            ' dropped.
            If Me.IsHandleCreated = True Then
                Me.Invoke(New dnldUpdate_Invoker(AddressOf dnldUpdate), ThreadInfo.DisplayName, ThreadInfo.AbsolutePath, ThreadInfo.ProcessPath, ThreadInfo.FileSize.ToString)
            End If
        Catch ex As Net.WebException
            ' EndWait is run on the UI thread through errorThrown before the error message is
            ' shown.
            Me.Invoke(New errorThrown_Invoker(AddressOf errorThrown))
            MessageBox.Show(ex.Message, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub errorThrown()
        EndWait()
    End Sub

    ''' <summary>
    ''' Replaces the whole source list with the single resolved item, then ends the wait display
    ''' started by FillList.
    ''' </summary>
    Private Sub dnldUpdate(ByVal displayName As String, ByVal LinkOrFullpath As String, ByVal ProcessPath As String, ByVal FileSize As String)
        LstFileNames.Items.Clear()
        LstFileNames.Items.Add(New ListViewItem(New String() {displayName, LinkOrFullpath, ProcessPath, FileSize}))

        AddOutSrcItem(CmbSrcPath, "")
        EndWait()
    End Sub

    ' -------------------------------------------------------------------------------
    ' StartWait
    ' -------------------------------------------------------------------------------
    Private Sub StartWait(ByVal onMsg As String)
        ' The source combo and refresh button stay disabled until the wait display is ended.
        Cursor.Current = Cursors.WaitCursor
        CmbSrcPath.Enabled = False
        btnRefresh.Enabled = False
        With WaitControl
            .Text = onMsg
            .Visible = True
        End With
    End Sub

    ' -------------------------------------------------------------------------------
    ' SrcOutputDir
    ' -------------------------------------------------------------------------------
    Private Sub SrcOutputDir(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOutputDir.Click, NewSrcFlderTSMnuItem.Click, tsBnSrcFldr.Click, btnSrcPath.Click
        ' Handles four buttons: cmdOutputDir chooses the output folder, and the other three choose
        ' a source folder and refill the list from it.
        Using fbSrcDirectory As FolderBrowserDialog = New FolderBrowserDialog
            With fbSrcDirectory
                .Description = "Browse to desired output directory."
                If sender Is cmdOutputDir Then
                    .SelectedPath = cmbOutputPath.Text
                    ' The dialog's result is not read; SelectedPath starts as the combo's text, so
                    ' that path is used again when no other folder is picked.
                    .ShowDialog()
                    If .SelectedPath <> "" Then AddOutSrcItem(cmbOutputPath, .SelectedPath)
                    cmbOutputPath.Focus()
                ElseIf sender Is btnSrcPath OrElse sender Is NewSrcFlderTSMnuItem OrElse sender Is tsBnSrcFldr Then
                    .SelectedPath = CmbSrcPath.Text
                    ' The description lists the accepted extensions, built from the same
                    ' srcFileTypes that FillList searches with.
                    .Description = String.Format("Browse to folder that contains your media files.  Acceptable file types are: {0}", Methods.strFileTypes(Methods.srcFileTypes))
                    .ShowDialog()
                    If .SelectedPath <> "" Then
                        LstFileNames.Items.Clear()
                        FillList(.SelectedPath)
                    End If
                    CmbSrcPath.Focus()
                End If
            End With
        End Using
    End Sub
    ' -------------------------------------------------------------------------------
    ' cmdSelection
    ' -------------------------------------------------------------------------------
    Private Sub cmdSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click, cmdSelNone.Click
        ' The Tag holds "CancelEvent" only while the loop selects items one by one. Select All
        ' selects every item; Select None, and ClearSelected (which passes cmdAdd), clear them.
        cmdSelAll.Tag = "CancelEvent"
        LstFileNames.Focus()
        For Each lItem As ListViewItem In LstFileNames.Items
            ' The comparison is True only for Select All, so any other sender clears every item.
            lItem.Selected = sender Is cmdSelAll
        Next
        cmdSelAll.Tag = Nothing
    End Sub
#End Region

#Region "Begin Processing"
    Private Sub cmdGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGo.Click, tsBtnGo.Click, tsBtnGoAll.Click
        Dim CancelProcessing As Boolean
        Dim argGo() As String
        Dim argGoAll() As String
        Dim boolEmptyDataGrid As Boolean = True

        ' AndAlso means the directory check, with its prompts, runs only when the grid has at
        ' least one row.
        If DG1.Rows.Count >= 1 AndAlso False = MovieDirectoryInvalid() Then

            ' CancelProcessing is set only on this path, and the last ElseIf reads it.
            CancelProcessing = True

            TotalTimeSw = Stopwatch.StartNew
            ' SynchronizingObject = Me makes the one-second Elapsed events run on the form's
            ' thread; the timer is stopped and closed in runJobsBGW_RunWorkerCompleted.
            durationProgresslTimer = New System.Timers.Timer(1000) With {.SynchronizingObject = Me}
            durationProgresslTimer.Start()
            ConsoleSetup()

            ' Shared run state must be reset before the worker starts, because the worker fills it
            ' as jobs run.
            ClearAll()

            If sender Is tsBtnGo OrElse sender Is cmdGo Then
                'only the selected row from DataGrid will be sent to RunJobsBGW
                Dim GoButton(1) As String
                GoButton(0) = cmbOutputPath.Text
                GoButton(1) = "RunOne"
                argGo = GoButton
                RunJobsBGW.RunWorkerAsync(argGo)
            ElseIf sender Is tsBtnGoAll Then
                'all rows will be sent to RunJobsBGW in a loop
                Dim GoAllButton(1) As String
                GoAllButton(0) = cmbOutputPath.Text
                GoAllButton(1) = "RunAll"
                argGoAll = GoAllButton

                RunJobsBGW.RunWorkerAsync(argGoAll)
            End If

        ElseIf boolEmptyDataGrid = (DG1.Rows.Count <= 0) Then
            Dim groupStr As String = "No files in encode list!  Please add at least one file from source list."
            MessageBox.Show(groupStr, "File error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LstFileNames.Focus()
        ElseIf boolEmptyDataGrid = (CancelProcessing = False) Then
            Dim invaldateDirectoryStr As String = "Output directory was not found!  Please select a different output directory."
            MessageBox.Show(invaldateDirectoryStr, "File error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LstFileNames.Focus()
        End If

    End Sub
    '###################################################################################################
    '########### Everything below this line begins the mass production of bits and bytes  ##############
    '###################################################################################################

    Private Sub ClearAll()
        ' Clears the ids of opened processes and the per-run counters, and disables the controls
        ' that must not change while jobs run.
        processesRunning.Clear()

        'Make buttons insensitive while encoding processes run
        cmdGo.Enabled = False
        cmdMoveUp.Enabled = False : cmdMoveDn.Enabled = False
        cmdOutputDir.Enabled = False
        cmbOutputPath.Enabled = False
        tsBtnGo.Enabled = False : tsBtnGoAll.Enabled = False
        BGW1_IsWorking = True
        processStoppedByUser = False
        '----------------------------
        'Clear progress bars for next processes
        EP1.Clear()

        JobsCompleted = 0
        ' EP1.Tag counts errors for the run; runJobsBGW_RunWorkerCompleted shows it as "Number of
        ' errors thrown".
        EP1.Tag = 0
        MyConst.DirLst.Clear()
    End Sub

    ''' <summary>
    ''' Starts a viewer or player and records its id in processesRunning, which ClearAll empties at
    ''' the start of the next run.
    ''' </summary>
    Private Sub OpenFileInProcess(ByVal processPath As String, ByVal fileToOpen As String)
        Try
            'General process is able to open the fileToOpen.
            'The processPath is the specific executable to run the fileToOpen
            Dim openProcess As New Process
            'In case processPath = "", the fileToOpen is opened by its associated program
            If processPath = "" Then
                openProcess.StartInfo = New ProcessStartInfo(fileToOpen)
            Else
                openProcess.StartInfo = New ProcessStartInfo(processPath, fileToOpen)
            End If

            ' Exited is raised only with EnableRaisingEvents set, and it is attached before Start
            ' so an early exit still reaches killProcess.
            openProcess.EnableRaisingEvents = True
            AddHandler openProcess.Exited, AddressOf killProcess
            openProcess.Start()
            processesRunning.Add(openProcess.Id)
        Catch ex As ComponentModel.Win32Exception
            MsgBox(ex.Message)
            Methods.ErrorLogger(ex, "")
        Catch ex As InvalidOperationException

        End Try
    End Sub

    ''' <summary>
    ''' Makes the row current and selected, and shows its clip number against the row count; for
    ''' example Clip "3", five rows and passNum "Pass 1" give "Clip:  3 of 5  Pass 1".
    ''' </summary>
    Private Sub prgStatus(ByVal dgRow As DataGridViewRow, ByVal passNum As String)
        DG1.CurrentCell = dgRow.Cells.Item(0)
        dgRow.Selected = True
        lblFileName.Text = "File Name:  " & dgRow.Cells("Filename").Value.ToString
        lblClip.Text = "Clip:  " & dgRow.Cells("Clip").Value.ToString & " of " & DG1.RowCount & Space(2) & passNum

    End Sub

    ''' <summary>
    ''' Deletes the job folder with its contents, then the project folder only when no subfolders
    ''' remain; files left in the project folder do not keep it.
    ''' </summary>
    Private Sub JobDirCleanUp(ByVal JobDir As DirectoryInfo, ByVal ProjectDir As DirectoryInfo)
        JobDir.Delete(True)
        If ProjectDir.GetDirectories.Length <= 0 Then
            ProjectDir.Delete(True)
        End If
    End Sub

#Region "Upload to YouTube & Blogger"
    ''' <summary>
    ''' Handler for the uploader's OnRetrieveURl event; it shows the wait display while the video
    ''' address is fetched.
    ''' </summary>
    Private Sub GetUrl()
        StartWait("Please wait...Retrieving video URL")
    End Sub

    Private Sub UploadProgress(ByVal sender As Object, ByVal e As Uploader.YouTubeUploadEventsArgs)
        If processStoppedByUser = False Then
            ' Values above the bar's Maximum are skipped instead of assigned, because a
            ' ProgressBar rejects them.
            If e.PercentDone <= (PGB1.Maximum) Then
                PGB1.Value = e.PercentDone

                ' Bytes are divided by 1000 for the "KBs" text, so 2,500,000 sent shows as 2500.
                lblProgramData.Text = String.Format("Uploading file:  {0} KBs of {1} KBs", e.TotalBytesSent / 1000, e.TotalBytesToSend / 1000)
                lblTimeLeft.Text = String.Format("Remaining:  {0}", TimeSpan.FromSeconds(e.SecsRemaining))

            End If
        Else
            ' Once the user has stopped processing, the next progress event cancels the upload.
            CType(sender, Uploader).Cancel()
        End If
    End Sub

    Private Sub UploadDone(ByVal sender As Object, ByVal e As Uploader.YouTubeUploadDoneEventArgs)
        ' The uploaded address is added to the directory list by job type; the L_YouTube18_Up job
        ' appends "&&fmt=18", and any other job type adds nothing.
        Select Case ActiveJobType
            Case Is = Methods.frameJobType.K_YouTube_Up, Methods.frameJobType.M_YouTubeRaw_Up
                PathStatus.AddToDirectoryList(e.VideoUrl)
            Case Is = Methods.frameJobType.L_YouTube18_Up
                PathStatus.AddToDirectoryList(e.VideoUrl & "&&fmt=18")

        End Select
    End Sub

    ''' <summary>
    ''' Ends the wait display and detaches this form's handlers from the uploader that raised the
    ''' event.
    ''' </summary>
    Private Sub CleanHouse(ByVal sender As Object)
        EndWait()
        With CType(sender, Uploader)
            RemoveHandler .OnProgress, AddressOf UploadProgress
            RemoveHandler .OnUploadDone, AddressOf UploadDone
            RemoveHandler .OnRetrieveURl, AddressOf GetUrl
            RemoveHandler .OnRetrieveURl, AddressOf GetUrl
            RemoveHandler .OnCleanup, AddressOf CleanHouse
        End With

    End Sub
#End Region

    ''' <summary>
    ''' Switches the progress display to a stage given by one letter; UCase lets lower-case letters
    ''' match too.
    ''' </summary>
    Private Sub process_Change(ByVal processStage As String)
        ' After the user stops, BGW1_IsWorking is cleared and the display is left as it is.
        If processStoppedByUser = True Then
            BGW1_IsWorking = False
            Exit Sub
        End If

        preProcessClear(processStage)
        ' The first checked priority item is applied again through its click handler, so each new
        ' stage gets the chosen priority.
        For Each uItem As ToolStripMenuItem In tsMI_ProcessPriority.DropDownItems
            If uItem.Checked Then
                setProcessPriority(uItem, Nothing)
                Exit For
            End If

        Next

        Select Case UCase(processStage)
            Case Is = "E"
                ' E (encode) places the bar under the program data label and starts the encode
                ' stopwatch and a one-second timer; preProcessClear stops both at the next stage.
                PGB1.Location = New Point(80, lblProgramData.Bottom + lblProgramData.Margin.Bottom)

                PGB1.Visible = True
                encodeSw = Stopwatch.StartNew
                lblTimeLeft.Visible = True
                lblProgramData.Show()
                encodeProgressTimer = New System.Timers.Timer(1000) With {.SynchronizingObject = Me}
                encodeProgressTimer.Start()
            ' L, U and T show the bar and labels without a timer; fileDownload uses "L".
            Case Is = "L", "U", "T"
                PGB1.Location = New Point(80, lblProgramData.Bottom + lblProgramData.Margin.Bottom)
                PGB1.Visible = True

                lblTimeLeft.Visible = True
                lblProgramData.Show()
            Case Is = "D"

                ' For demux the bar sits at the label's own height, and the label text is replaced
                ' with the stage title.
                PGB1.Location = New Point(80, CInt(lblProgramData.Location.Y + (PGB1.Height / 2 - 3)))
                PGB1.Visible = True
                lblTimeLeft.Visible = True
                demuxSw = Stopwatch.StartNew
                lblProgramData.Text = "Demutiplexing:"
                lblProgramData.Show()

                demuxProgressTimer = New System.Timers.Timer(1000) With {.SynchronizingObject = Me}
                demuxProgressTimer.Start()

            Case Is = "C"

                'Sets up the timer, which fires (raises an event) at regular intervals.
                comskipProgressTimer = New System.Timers.Timer(1000) With {.SynchronizingObject = Me}

                'Start the timer; will remain active for indefinate time until exit code is recorded.
                comskipProgressTimer.Start()

                'Hide the PGB1 progress bar, releasing the space for the V & A ComSkip labels
                PGB1.Hide()

                'The 2 smaller labels are much better text visible, bring them forward
                lblComSkipV.Show() : lblComSkipA.Show()

        End Select
    End Sub


    ''' <summary>
    ''' Stops every stage stopwatch and timer and resets the progress texts; it is called before
    ''' each stage and at the end of the run.
    ''' </summary>
    Private Sub preProcessClear(Optional ByVal processStage As String = "")
        encodeSw.Stop() : demuxSw.Stop()
        For Each progressTimer As System.Timers.Timer In New System.Timers.Timer() {demuxProgressTimer, comskipProgressTimer, encodeProgressTimer}
            ' A timer stays Nothing until its stage has run once, so only created timers are
            ' stopped and closed.
            If progressTimer Is Nothing = False Then
                progressTimer.Stop() : progressTimer.Close()
            End If
        Next progressTimer

        PGB1.Value = 0
        lblTimeLeft.Visible = False
        ' The stage letter is shown as the status text, so the call without a stage clears it.
        lblStatus.Text = processStage
        addDotL = ""
        addDotR = ""

        lblProgramData.Text = "Saving Frame:  "
        lblAudioData.Text = "Audio Data:"
        lblVideoData.Text = "Video Data:"
        lblComSkipV.Text = ""
        lblComSkipA.Text = ""

        ' The stage labels are hidden only when a new stage is starting; the end-of-run call only
        ' resets their text.
        If processStage <> "" Then
            lblComSkipV.Hide()
            lblComSkipA.Hide()
            lblProgramData.Hide()
        End If

    End Sub

    Private Sub runJobsBGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles runJobsBGW.RunWorkerCompleted
        Dim stopProgress As Boolean = True
        preProcessClear()
        lblFileName.Text = "File Name:"
        ' Elapsed seconds are rounded to whole seconds before formatting, so 125.6 seconds shows
        ' as 00:02:06.
        Dim resultsTimeSpan As String = TimeSpan.FromSeconds(Math.Round(TotalTimeSw.Elapsed.TotalSeconds, 0)).ToString
        TotalTimeSw.Stop()
        durationProgresslTimer.Stop()
        durationProgresslTimer.Close()
        cmdGo.Enabled = True : tsBtnGo.Enabled = True : tsBtnGoAll.Enabled = True
        cmdOutputDir.Enabled = True : cmbOutputPath.Enabled = True
        cmdMoveUp.Enabled = True : cmdMoveDn.Enabled = True
        BGW1_IsWorking = False

        Call Beep()

        ' A run the user stopped ends here without a summary or countdown.
        If processStoppedByUser = True Then Exit Sub
        ' Setting the flag makes later progress callbacks and stage changes abort or return, as
        ' they do after a user stop.
        processStoppedByUser = True
        ' With shutdown off, the summary appears only when at least one job finished; with it on
        ' (stopProgress is True), StartCountDown runs.
        Select Case My.Settings.sShutDn
            Case Is = False
                If JobsCompleted >= 1 Then
                    Try
                        Dim stopMessage As String = String.Format(" Total files processed: {0}{3} Number of errors thrown: {1}{3} Total time elapsed: {2}", JobsCompleted, EP1.Tag.ToString, resultsTimeSpan, vbNewLine)
                        Dim frm10 As New frmAllDone With {.Message = stopMessage}
                        frm10.ShowDialog(Me)
                    Catch ex As Exception
                        Methods.ErrorLogger(ex, "")
                    End Try
                End If
            Case Is = stopProgress

                StartCountDown()
        End Select

    End Sub
#Region "Download Updates"

    ''' <summary>
    ''' Creates a downloader for one file, attaches the progress and done handlers, switches the
    ''' display to stage "L" and starts it, then returns SaveAs unchanged.
    ''' </summary>
    Private Function fileDownload(ByVal DownloadLink As String, ByVal SaveAs As String) As String
        Dim nfd As New FileDownloader(DownloadLink, SaveAs, Nothing)
        AddHandler nfd.OnProgress, AddressOf DownloadProgress
        AddHandler nfd.OnDownloadDone, AddressOf DownloadDone

        ' Invoke runs process_Change on lblStatus's thread, so the download layout is set before
        ' Start.
        lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), "L")

        nfd.Start()

        Return SaveAs
    End Function

    Private Sub DownloadProgress(ByVal e As FileDownloader.DownloadEventsArgs)
        If processStoppedByUser = True Then
            ' A user stop aborts the download at its next progress report.
            e.AbortDownload()
        Else
            'The download runs on a separate thread, so the controls are updated through Invoke
            Me.Invoke(New DownloadSync_Invoker(AddressOf DownloadSync), e)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread via DownloadProgress and shows the percent, received size, rate and
    ''' remaining time.
    ''' </summary>
    Private Sub DownloadSync(ByVal e As FileDownloader.DownloadEventsArgs)
        PGB1.Value = e.PercentDone
        lblProgramData.Text = " Downloading: " & Methods.fmtByteToKiloBytes(e.TotalBytesReceived) & " @ " & CStr(e.TransRate) & " KB/s"
        lblTimeLeft.Text = String.Format("Remaining:  {0}", TimeSpan.FromSeconds(e.SecsRemaining))
    End Sub


#End Region


#End Region

End Class
End Namespace
