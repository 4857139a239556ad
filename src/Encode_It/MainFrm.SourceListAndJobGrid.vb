' Drives the source file list and the job grid on the main form. Pressing the mouse on a source
' sets which context menu items are enabled, depending on whether it is a local .avs script,
' another local file, a YouTube or Google link, or some other link. Selecting one source starts a
' background thread that reads its media details and hands them to the UI thread through Invoke to
' fill the info labels. Add validates the output settings, then ItemsAdder turns each selected
' source plus the current settings into one DG1 row. A Tag of "CancelEvent" on DG1 and on other
' controls makes their handlers skip work during bulk or programmatic changes.
Imports System.IO
Imports System.Management
Imports System.Threading
Imports System.ComponentModel

Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any mouse button refreshes the menu item states, but the menu only opens on the right
    ''' button.
    ''' </summary>
    Private Sub lstFileNames_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A press on empty space returns here, so hitInfo.Item below always refers to an item.
        If IsNothing(lstFileNames.HitTest(e.Location).Item) Then
            Exit Sub
        End If
        Dim hitInfo As ListViewHitTestInfo = lstFileNames.HitTest(e.Location)
        ' Sub-item 1 holds the source's full path, the same column DG_AddItem passes to ItemsAdder
        ' as fullPath.
        Dim infilepath As String = hitInfo.Item.SubItems(1).Text
        If IsLocalFile(infilepath) Then
            ' The extension is lowercased, so ".AVS" also matches. A script can be edited but not
            ' added to a script, and other local files the reverse.
            If Path.GetExtension(infilepath).ToLower = ".avs" Then
                'Avisynth File
                SetMnuItems(New Boolean() {True, True, True, False, True})
            Else
                'Other local file
                SetMnuItems(New Boolean() {False, True, True, True, True})
            End If
        Else
            ' Online sources can never be edited or deleted; only YouTube and Google links can
            ' also be played.
            Select Case WhereIsThisFile(infilepath)
                Case LinkType.A_YouTube, LinkType.B_Google
                    SetMnuItems(New Boolean() {False, True, True, False, False})
                Case Else
                    SetMnuItems(New Boolean() {False, False, True, False, False})
            End Select
        End If
        ' testInfo keeps the clicked item, so the play, edit and delete handlers act on the item
        ' under the cursor rather than on the selection.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            testInfo = hitInfo
            cMenu1.Show(lstFileNames, e.Location)
        End If
    End Sub
    ''' <summary>
    ''' The array needs at least five entries in this fixed order: edit, play, add, add to script,
    ''' delete.
    ''' </summary>
    Private Sub SetMnuItems(ByVal setting() As Boolean)
        mnuEditItem.Enabled = setting(0)
        mnuPlaySrc.Enabled = setting(1)
        mnuItemAdd.Enabled = setting(2)
        mnuAddToScript.Enabled = setting(3)
        mnuItemDel.Enabled = setting(4)
    End Sub

    ''' <summary>
    ''' ClearInfo runs before the early exits, so the labels are blank whenever several items are
    ''' selected or select-all is in progress.
    ''' </summary>
    Private Sub lstFileNames_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        ClearInfo()
        If cmdSelAll.Tag = "CancelEvent" OrElse IsNothing(e) OrElse lstFileNames.SelectedItems.Count > 1 Then
            Exit Sub
        End If
        Try
            If e.IsSelected Then
                StartWait("Getting media information")
                ' Aborting the previous probe first means only the newest selection can write to
                ' the labels. The "UserAbort" reason lets getMediaInfo recognise this abort.
                KillThread(ffmpegInfoThrd)
                ffmpegInfoThrd = New Thread(AddressOf getMediaInfo)
                ' The path travels as the thread's Object parameter and is turned back into a
                ' String in getMediaInfo.
                ffmpegInfoThrd.Start(e.Item.SubItems(1).Text)
            Else
                Exit Sub
            End If
        Catch ne As NullReferenceException
            ' Closes the wait state opened by StartWait when the handler fails partway.
            EndWait()
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when there is no thread or it has already finished. Abort raises a
    ''' ThreadAbortException inside the target thread, carrying "UserAbort" as its state.
    ''' </summary>
    Private Sub KillThread(ByVal thread As Thread)
        If thread Is Nothing OrElse Not thread.IsAlive Then Exit Sub
        thread.Abort("UserAbort")
        thread = Nothing
    End Sub


    ''' <summary>
    ''' Runs on the UI thread through Invoke from getMediaInfo. The Finally block ends the wait even
    ''' when reading a property fails.
    ''' </summary>
    Private Sub mediaInfo_Change(ByVal cinfo As ffmpegInfo)
        '***********************************************************************************************
        'http://www.vbforums.com/showthread.php?389498-delegates-and-control-invokes 
        '
        '.Invoke is using a "delegate" object to call the other function. 
        'A delegate can basically be used to call a function ... it's a dynamic handle to the other function
        '***********************************************************************************************
        Try
            Dim durationInSec As Double = cinfo.pDurationInSec(0)
            Dim DAR As Double = cinfo.GetDAR
            With cinfo 'prevents lagging when getting properties from ffmpeginfo class 
                lblVideoFormat.Text = .vMediaType()
                ' The aspect ratio is rounded to 4 decimals, midpoint away from zero. For example,
                ' 16/9 = 1.77777… shows as 1.7778.
                lblVideoSize.Text = .Resolution() & " [" & Math.Round(DAR, 4, MidpointRounding.AwayFromZero) & "]"
                ' CInt rounds to whole seconds before formatting. For example, 125.6 s becomes 126
                ' and shows as 00:02:06.
                lblVideoLength.Text = TimeSpan.FromSeconds(CInt(durationInSec)).ToString
                lblVideoBitrate.Text = .vBitRate & " kbps"

                lblAudioFormat.Text = .GetAudioFormat()
                lblAudioCHs.Text = .aChannels
                ' No separate audio duration is read; the audio length repeats the video length.
                lblAudioLength.Text = lblVideoLength.Text
                lblAudioBitrate.Text = .aBitRate & " kbps"
            End With
        Catch ex As Exception
            ErrorLogger(ex)
        Finally
            EndWait(ffmpegInfoThrd)
        End Try

    End Sub

    ''' <summary>
    ''' Body of ffmpegInfoThrd. Probing with ffmpegInfo happens here, off the UI thread, and every
    ''' label change goes through Invoke. The IsHandleCreated checks avoid calling Invoke before the
    ''' form has a window handle, which would throw.
    ''' </summary>
    Private Sub getMediaInfo(ByVal fname As Object)
        Try
            Dim infilepath As String = fname.ToString
            Select Case WhereIsThisFile(infilepath)
                Case LinkType.D_LocalFile 'not an online video
                    Dim cinfo As New ffmpegInfo(infilepath)
                    If (lblVideoFormat.IsHandleCreated) Then lblVideoFormat.Invoke(New mediaInfo_Change_Invoker(AddressOf mediaInfo_Change), cinfo)
                ' Unknown sources invoke nothing, so the labels stay as ClearInfo left them.
                Case LinkType.E_Unknown
                    Exit Sub
                ' Other link types are not probed; the duration already stored in the list is
                ' shown instead.
                Case Else 'web video downloaded last time
                    If lblVideoFormat.IsHandleCreated Then lblVideoFormat.Invoke(New DownloadedMediaInfo_Invoker(AddressOf DownloadedMediaInfo))
            End Select

        Catch tae As ThreadAbortException
            ' An abort from KillThread is expected on every new selection, so it is not logged.
            If tae.ExceptionState = "UserAbort" Then Exit Sub
        Catch ex As Exception
            ErrorLogger(ex, "Error in getMediaInfo sub")

        End Try
    End Sub

    ''' <summary>
    ''' Column 3 of the first selected list item already holds the duration text for online sources.
    ''' </summary>
    Private Sub DownloadedMediaInfo()
        ' The size is already formatted by DownloadInfo.
        lblVideoLength.Text = lstFileNames.SelectedItems(0).SubItems(3).Text
        lblAudioLength.Text = lblVideoLength.Text
        EndWait()
    End Sub


    Private Sub FilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilesToolStripMenuItem.Click
        MessageBox.Show(ShowFiles.RequiredFilesStatus(), My.Application.Info.ProductName & " - Main files", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' A Tag of Nothing marks a user choice: the theme is saved to settings and applied to this
    ''' form. "CancelEvent" or any other Tag does nothing.
    ''' </summary>
    Private Sub pTheme(ByVal sender As Object, ByVal e As System.EventArgs)
        'Create theme when settings loaded
        Dim cbo As ToolStripComboBox = CType(sender, ToolStripComboBox)
        If IsNothing(cbo.Tag) Then
            Dim changeth As New Theme
            ' The chosen theme is kept in sActiveTheme and applied to the main window.
            My.Settings.sActiveTheme = cbo.Text
            changeth.Show(cbo.Text, Me)
        ElseIf cbo.Tag = "CancelEvent" Then
            Exit Sub
        End If

    End Sub
    Private Sub mnuItemPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlaySrc.Click
        ' Acts on the right-clicked item stored in testInfo, not on the current selection.
        PreviewClip(testInfo.Item.SubItems(2).Text)
    End Sub

    Private Sub mnuItemAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItemAdd.Click
        ' The menu entry runs the same validation and adding as the Add button, so it adds every
        ' selected source.
        DG_AddItem(sender, e)
    End Sub

    Private Sub mnuEditAvs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditItem.Click
        ' The editor path and the script path are both quoted, so paths with spaces reach the
        ' editor as single arguments. Shell returns the new process id.
        Dim ep As Integer = Shell(addQuotes(ScriptEditor) & " " & addQuotes(testInfo.Item.SubItems(1).Text), AppWinStyle.NormalFocus)
        Dim ep2 As Process = Process.GetProcessById(ep)
    End Sub

    Private Sub mnuQuickStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQuickStart.Click
        ' Any failure to open the help page is shown in a message box rather than raised.
        Try
            ProcessStarter("http://download.videohelp.com/KissEnc/QuickStart.html")
        Catch ex As Exception
            MsgBox(ex.Message, , "mnuQuickStart_Click")
        End Try
    End Sub

    Private Sub mnuItemDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItemDel.Click
        Try
            ' AllDialogs asks the user to confirm. DeletePermanently bypasses the recycle bin.
            ' ThrowException turns a cancel into OperationCanceledException, which is caught, so a
            ' cancelled delete also skips the refresh.
            My.Computer.FileSystem.DeleteFile(testInfo.Item.SubItems(1).Text, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.ThrowException)
            cmdRefresh_Click(sender, Nothing)
        Catch oce As OperationCanceledException

        End Try
    End Sub

    ''' <summary>
    ''' Serves both the toolbar Cancel and the Cancel button. It does nothing unless background work
    ''' is running, and it stops only after the user confirms.
    ''' </summary>
    Private Sub cmdKill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnCancel.Click, cmdCancelProcesses.Click
        If Not BGW1_IsWorking Then
            Exit Sub
        End If
        Dim halt As DialogResult
        halt = MessageBox.Show(CancelMsg, "Close?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If halt = Windows.Forms.DialogResult.Yes Then
            ' The flag is set before the kill, so it is already true when the killed processes
            ' exit.
            processStoppedByUser = True
            processKiller()
        End If
    End Sub

    ''' <summary>
    ''' Ends the trace if it is running, then kills every recorded process id. Win32Exception (the
    ''' process cannot be killed) and ArgumentException (the id is no longer running) are ignored,
    ''' so one stale id does not stop the rest. The list is emptied afterwards.
    ''' </summary>
    Private Sub processKiller()
        If Not ptrace Is Nothing Then
            If ptrace.IsRunning Then ptrace.Endtrace()
        End If

        Dim x As Integer
        For x = 0 To processesRunning.Count - 1
            Try
                Process.GetProcessById(processesRunning.Item(x)).Kill()
            Catch wne As Win32Exception
            Catch ae As System.ArgumentException
            End Try
        Next
        processesRunning.Clear()
    End Sub
    Private Sub cmbCodec_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAudioCodec.SelectionChangeCommitted, cmbCHs.SelectionChangeCommitted
        ' Attached to both combos, so choosing another channel count while MP2 is selected is
        ' reset to 2 as well.
        If cmbAudioCodec.Text = "MP2" Then
            cmbCHs.Text = 2
        End If
    End Sub


    ''' <summary>
    ''' Each entry is a pair: index 0 is the display name and index 1 is the path or link handed to
    ''' ItemsAdder. The custom resolution is checked once, before anything is added.
    ''' </summary>
    Private Sub DG_AddUrlItem(ByVal item As List(Of String()))
        If cmbResolution.Text = "Custom" Then
            If Not CustResOk(txtCustWidth.Text, True) Then Exit Sub
            If Not CustResOk(txtCustHeight.Text, False) Then Exit Sub
        End If
        For Each cInfo As String() In item
            ItemsAdder(cInfo(0), cInfo(1))
        Next
        EndWait()
    End Sub

    Private Sub DG_AddItem(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If chkSendToWpd.Checked Then
            Select Case rbMsc.Checked
                Case 1
                    If Not CtrlValueOk(txtMscPath) Then Exit Sub
                Case 0
                    If Not CtrlValueOk(cmbDeviceList) OrElse Not CtrlValueOk(cmbDevDir) Then Exit Sub
            End Select
        End If
        ' Width is checked before height, so only the first bad field gets the focus and the
        ' message. No rows are added unless both pass.
        If cmbResolution.Text = "Custom" Then
            If Not CustResOk(txtCustWidth.Text, True) Then Exit Sub
            If Not CustResOk(txtCustHeight.Text, False) Then Exit Sub
        End If

        'get selected count (use SelectedItems.Count for ListView)
        If lstFileNames.SelectedIndices.Count <= 0 Then
            MessageBox.Show("Please select at least 1 file.", "File Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' ItemsAdder shows and logs its own errors and returns "", so one failing source does not
        ' stop the loop.
        For Each item As ListViewItem In lstFileNames.SelectedItems
            ItemsAdder(item.SubItems(0).Text, item.SubItems(1).Text)
        Next
        EndWait()
    End Sub

    ''' <summary>
    ''' The source list drops its selection when it loses the focus. While the focus is on Add
    ''' or Info (Enter comes before the list's LostFocus), the list keeps it, so the click finds
    ''' the selected files.
    ''' </summary>
    Private Sub cmdAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Enter, btnInfo.Enter
        lstFileNames.ClearSelectedItems = False
    End Sub

    Private Sub cmdAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Leave, btnInfo.Leave
        ' Restores normal behaviour, so the list drops its selection again when it loses focus.
        lstFileNames.ClearSelectedItems = True
    End Sub

    ''' <summary>
    ''' Returns True only for an even integer from 16 up to 1920 (width) or 1080 (height). For
    ''' example, height 721 gets the multiple-of-2 message, width 2000 the range message, and empty
    ''' text the valid-integer message. On False the field is focused and the message shown.
    ''' </summary>
    Private Function CustResOk(ByVal value As String, ByVal CheckingWidthDim As Boolean) As Boolean
        '*********************************************************************************************************
        ' NOTE: If x264 outputs an error message AND dimensions are invalid then it's possibly batch file problem.
        '*********************************************************************************************************
        Const MsgBoxTitle As String = "Invalid Entry"
        Dim intValue As Integer
        Dim MaxDim As Integer
        Dim msg As String = "Please enter a valid integer"

        If Not value.ToString = "" Then
            intValue = CType(value, Integer)

            If CheckingWidthDim Then
                MaxDim = 1920
            Else
                MaxDim = 1080
            End If

            Select Case intValue
                Case Is < 16
                    msg = "Please enter an integer between 16 and " & MaxDim
                Case Is > MaxDim
                    msg = "Please enter an integer between 16 and " & MaxDim
                Case 16 To MaxDim
                    'w264 requires dimensions be divisible by 2
                    msg = "Please enter an integer that's a multiple of 2 (i.e. 16,32,48...)"
                    ' An odd value falls through to the message with the multiple-of-2 text.
                    If intValue Mod 2 >= 1 Then
                    Else
                        Return True
                    End If
            End Select
        End If
        If CheckingWidthDim Then
            txtCustWidth.Focus()
        Else
            txtCustHeight.Focus()
        End If
        MessageBox.Show(msg, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    ''' <summary>
    ''' Called by ItemsAdder just before each new row is added, so the grid has no selection when
    ''' Rows.Add runs.
    ''' </summary>
    Private Sub ClearSelected()
        cmdSelection(cmdAdd, Nothing)
        DG1.ClearSelection()
        DG1.Focus()
    End Sub

    ''' <summary>
    ''' Shows each tab page whose Tag is empty or Nothing and marks it "Loaded", so each page is
    ''' shown once. Later calls skip pages already loaded.
    ''' </summary>
    Private Sub ScrollTabs()
        Dim iloop As Integer
        '***************************************************************************************
        'when tab is selected, properties are fetched for activepresetindex 
        'and that preset is marked as loaded.  if ThemeChange only update displayed tabs
        'cmbCombos on TabCumbos only get updated properties in ActivePresetIndex
        ' and ActivePresetIndex is updated whenever tab is highlighted for navigation 
        '
        '
        'Fix added:  if skipping tabs, index changed event not firing...tabpages index beyond skip shows up
        'can also query tabpages.this.tag for loaded/empty
        '***************************************************************************************
        With tabCtrlSettings
            For iloop = 0 To .TabPages.Count - 1
                If Not .TabPages.Item(iloop).Tag = "" AndAlso Not IsNothing(.TabPages.Item(iloop).Tag) Then Continue For
                .TabPages.Item(iloop).Show()
                .TabPages.Item(iloop).Tag = "Loaded"
            Next
        End With
    End Sub
#Region "BGW1 "


    ''' <summary>
    ''' Builds "key:=value" pairs, each ended by "±". For example, with async 1, copyts off and no
    ''' device: "vFormat:=mp4±vCodec:=h264±-async:=1±". Device keys are added only when sending to a
    ''' device.
    ''' </summary>
    Private Function GetExtraOptions() As String
        Dim settings As String = "vFormat:=" & txtVideoFmt.Text & "±" & "vCodec:=" & txtVideoCodec.Text & "±"
        If chkCopyTs.Checked Then
            settings &= "-copyts:=-copyts±"
        End If
        If CInt(txtAsync.Text) >= 1 Then
            settings &= "-async:=" & txtAsync.Text & "±"
        End If
        If Not chkSendToWpd.Checked Then Return settings
        If rbMsc.Checked Then
            settings &= "MscDestPath:=" & txtMscPath.Text & "±"
        ElseIf rbMtp.Checked Then
            ' A "±" is added at the front for the ID and at the end for the name, so getInfoS has
            ' a delimiter on each side of ':' within the device entry.
            settings &= "MtpDeviceID:=" & getInfoS("±" & cmbDeviceList.SelectedItem.ToString, "±", ":") & "±"
            settings &= "MtpDeviceName:=" & getInfoS(cmbDeviceList.SelectedItem.ToString & "±", ":", "±") & "±"
            settings &= "MtpDestPath:=" & cmbDevDir.SelectedItem.ToString.Trim & "±"
        End If

        Return settings

    End Function

    ''' <summary>
    ''' Appends one job row to DG1 from the current settings and returns the name used for it, or ""
    ''' on error. Settings whose controls are disabled are stored as "-" or False.
    ''' </summary>
    Friend Function ItemsAdder(ByVal fileName As String, ByVal fullPath As String) As String
        StartWait("Adding " & fileName & "to list.")
        Try

            'fullpath should not need validating (added by textbox built-in drag-drop or button select dialog)
            'filename changed previous to this sub
            fileName = getNewName(Path.GetFileNameWithoutExtension(fileName), DG1.Rows)

            Dim cInfo As ffmpegInfo
            Dim pDuration, DAR As Double
            Dim fSize As Size
            Dim myRowNumber As Integer

            ' The source is probed only when keeping DAR, using an entered duration, or keeping
            ' the resolution. Otherwise pDuration and DAR stay 0 and fSize stays empty.
            If (chkKeepDAR.Checked And chkKeepDAR.Enabled) Or (chkDuration.Checked And txtClipDuration.Value > 0) Or cmbResolution.Text = "No Change" Then
                cInfo = New ffmpegInfo(fullPath)
                pDuration = cInfo.pDurationInSec(0)
                DAR = cInfo.GetDAR
                fSize = cInfo.ResolutionSz
            End If
            ' With "No Change", the source resolution is stored in Resolution before
            ' ResolutionToString builds vSettings.
            If cmbResolution.Text = "No Change" Then Resolution = fSize
            myRowNumber = DG1.Rows.Count + 1
            'Adjust because CDbl of 6.66 = 6.6001? (rounding errors...)
            Dim decDur As Double = Math.Round(CDbl(txtClipDuration.Value), 1, MidpointRounding.AwayFromZero)

            Dim vSettings As String = ResolutionToString()
            Dim sFrameRate As String = txtFrameRate.Text
            Dim sAspectRatio As String = getText(cmbAspectRatio)
            Dim cpr As String
            Dim cropPadState As String
            Dim fJobType As frameJobType = ActivePresetIndex
            ' Keeping DAR computes crop, pad and resize from the target aspect and the source DAR,
            ' and the state shows "Off | Off". Otherwise each part reads "On" when its flag
            ' appears in the returned string.
            If chkKeepDAR.Checked And chkKeepDAR.Enabled Then
                cpr = getCropPadResize(True, AspectRatioStrToDbl(sAspectRatio), DAR, fJobType)
                cropPadState = Space(1) & "Off | Off"
            Else
                Dim stCrop, stPad As String
                stCrop = "Off"
                stPad = "Off"
                cpr = getCropPadResize(False)
                If cpr.Contains("-crop") Then stCrop = "On"
                If cpr.Contains("-pad") Then stPad = "On"
                cropPadState = Space(1) & stCrop & " | " & stPad
            End If
            Dim exOpt As String = GetExtraOptions()

            Dim sVBitrate As String = getText(cmbVideoBitrate)
            Dim sGOP As String = getText(cmbGOP_Size)

            Dim bHQ As Boolean = getBoolean(chkHighQuality)
            Dim b2Pass As Boolean = getBoolean(chkTwoPass)

            Dim sAudioCodec As String = getText(cmbAudioCodec)
            Dim sSamplingFreq As String = getText(cmbSamplingFreq)
            Dim sAudioBitrate As String = getText(cmbAudioBitrate)
            Dim sAudioChannels As String = getText(cmbCHs)

            Dim bReCode, bRemoveAd, bDemux As Boolean
            bReCode = chkReCode.Checked
            bRemoveAd = chkRemoveAd.Checked
            bDemux = chkDemux.Checked

            Dim sLastDeint As String = ""
            Dim sDuration As String = ""

            Dim decCurDuration As Double = 0
            Dim useEnteredDuration As Boolean = False
            ' Example with a 60 s source: entering 30 uses 30 and stores 30. Entering 75 asks
            ' first; answering No falls back to the source length and stores 0.
            If chkDuration.Checked And txtClipDuration.Value > 0 Then
                If decDur > pDuration Then
                    Dim mb As DialogResult = MessageBox.Show("Entered duration may be more than source file duration.  Keep entered duration?", _
                                          "Soure File Duration", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    useEnteredDuration = (mb = Windows.Forms.DialogResult.Yes)
                Else
                    useEnteredDuration = True
                End If
            End If
            If useEnteredDuration Then
                sDuration = SecsToSpanStr(decDur)
                decCurDuration = decDur
            Else
                sDuration = SecsToSpanStr(pDuration)
                decCurDuration = 0  'Duration is actually secs but control counter is 0 for full length
            End If

            If chkDnrlce.Checked Then
                ' The deinterlace column records "On" followed by the chosen field order.
                sLastDeint = "On " & cmbFieldOrder.Text
            Else
                sLastDeint = "Off"
            End If

            ' The array order must match DG1's column order. The first value is the 1-based row
            ' number, and the Booleans are stored as "True"/"False" text.
            Dim itemToAdd() As String = {CStr(DG1.Rows.Count + 1), fullPath, decCurDuration.ToString, fJobType, fileName, _
            sDuration, cpr, vSettings, sAspectRatio, sFrameRate, sVBitrate, sGOP, _
            bHQ, sLastDeint, b2Pass, cropPadState, sAudioCodec, sSamplingFreq, _
            sAudioBitrate, sAudioChannels, bReCode, bRemoveAd, bDemux, exOpt}

            ' Lets pending window messages run before the grid is changed.
            Application.DoEvents()
            ClearSelected()
            ' Rows.Add returns the new row's index, replacing the estimate made earlier.
            ' The row is filled before it joins the grid, so the RowsAdded and SelectionChanged
            ' handlers, which run inside Rows.Add, can read its values.
            Dim newRow As DataGridViewRow = CType(DG1.RowTemplate.Clone, DataGridViewRow)
            newRow.CreateCells(DG1, itemToAdd)
            myRowNumber = DG1.Rows.Add(newRow)
            DG1.Rows(myRowNumber).Cells.Item("Filename").ToolTipText = "  Name: " & fileName & vbNewLine & _
                        "Source: " & fullPath
            DG1.Rows(myRowNumber).Cells.Item("DUR").ToolTipText = "Duration or   "" - "" (minus sign) for whole clip."


            ItemsAdder = fileName
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ErrorLogger(ex)
            ItemsAdder = ""
        End Try
    End Function
    Private Function getText(ByVal ctrl As Control) As String
        ' Disabled controls yield "-", marking a setting that does not apply to this job.
        If ctrl.Enabled Then Return ctrl.Text
        Return "-"
    End Function
    Private Function getBoolean(ByVal ctrl As CheckBox) As Boolean
        If ctrl.Enabled Then Return ctrl.Checked
        Return False
    End Function

    ''' <summary>
    ''' Works only with exactly one selected row and at least two rows. The neighbour is removed and
    ''' reinserted on the other side of the selected row, then the column 0 numbers are swapped
    ''' back. The Tag stops DG1_RowsRemoved from renumbering during the remove. Moving the first row
    ''' up or the last row down ends in the caught ArgumentOutOfRangeException, leaving the grid
    ''' unchanged.
    ''' </summary>
    Private Sub DG1_MoveUpDn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveUp.Click, cmdMoveDn.Click
        If DG1.SelectedRows.Count >= 2 Then Exit Sub
        If DG1.SelectedRows.Count <= 0 Then Exit Sub
        If DG1.Rows.Count <= 1 Then Exit Sub
        Dim TopRow As DataGridViewRow
        Dim NextRow As DataGridViewRow
        Dim topVal As String
        Dim nextVal As String

        Try
            Select Case sender.Name
                Case cmdMoveUp.Name

                    TopRow = DG1.SelectedRows(0)
                    ' Example: the selected row is at index 3 showing "4", and the neighbour is at
                    ' index 2 showing "3". Removing the neighbour shifts the selected row to index
                    ' 2, and the neighbour is reinserted at 3. The numbers then swap, so the rows
                    ' read "3" and "4" in order.
                    NextRow = DG1.Rows(TopRow.Index - 1)
                    topVal = TopRow.Cells(0).Value
                    nextVal = NextRow.Cells(0).Value

                    'swap values add back
                    DG1.Tag = "CancelEvent"
                    DG1.Rows.Remove(NextRow)
                    DG1.Rows.Insert(TopRow.Index + 1, NextRow)
                    DG1.Tag = Nothing

                    NextRow.Cells(0).Value = topVal
                    TopRow.Cells(0).Value = nextVal
                    DG1.FirstDisplayedCell = TopRow.Cells(0)
                Case cmdMoveDn.Name
                    NextRow = DG1.SelectedRows(0)
                    ' The selected row is removed, so the row below shifts up into its index, and
                    ' the selected row is reinserted just after it.
                    TopRow = DG1.Rows(NextRow.Index + 1)

                    topVal = NextRow.Cells(0).Value
                    nextVal = TopRow.Cells(0).Value

                    'swap values add back
                    DG1.Tag = "CancelEvent"
                    DG1.Rows.Remove(NextRow)
                    DG1.Rows.Insert(TopRow.Index + 1, NextRow)
                    DG1.Tag = Nothing

                    ' Moving the current cell keeps the moved row selected and highlighted.
                    DG1.CurrentCell = NextRow.Cells(0)
                    TopRow.Cells(0).Value = topVal
                    NextRow.Cells(0).Value = nextVal
                    DG1.FirstDisplayedCell = NextRow.Cells(0)
            End Select

        Catch ae As ArgumentOutOfRangeException
            Exit Sub

        End Try
    End Sub

    Private Sub DG1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Opens the editor for the double-clicked row and column.
        DG1_EditItems(e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub DG1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' While jobs run, any key shows the message, not only Delete.
        If runJobsBGW.IsBusy Then
            MessageBox.Show(InProcessErrMsg, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If e.KeyCode = Keys.Delete Then
            ' Renumbering is suppressed for each removed row and done once at the end through the
            ' direct call.
            DG1.Tag = "CancelEvent"
            For Each row As DataGridViewRow In DG1.SelectedRows
                DG1.Rows.Remove(row)
            Next
            DG1.Tag = Nothing
            DG1_RowsRemoved(sender, Nothing)
        End If
    End Sub

    Private Sub DG1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        ' Renumbers the remaining rows. Saving a job is disabled once the grid is empty.
        If DG1.Tag = "CancelEvent" Then Exit Sub
        renumberRows(DG1)
        If Not DG1.RowCount > 0 Then
            tsBtnSaveJob.Enabled = False
        End If
    End Sub

    Private Sub DataGridRowFormater(ByVal RowIndex As Integer)
        'http://www.csharp-examples.net/alternate-row-backcolor/
        'http://www.devhood.com/tutorials/tutorial_details.aspx?tutorial_id=664
        If IsOddNumber(RowIndex) Then
            DG1.Rows(RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(240, 240, 240)
        End If
    End Sub

#End Region

End Class
End Namespace
