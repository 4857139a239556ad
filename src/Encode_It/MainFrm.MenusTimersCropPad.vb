' Handles the main form's grid cell edit popup, row status reporting, menu and toolbar commands,
' encode progress timers, and the crop and pad controls. On/Off grid cells are edited through a
' modal EditWindow whose OK button is wired back to this form, which learns the target cell
' through the shared dgCellClicked field. Status helpers colour a row and write its Comments cell,
' counting failures in EP1.Tag and successes in JobsCompleted. The timer handlers do nothing until
' TotalTimeSw is running; they then read the shared stopwatches and the values from strToSeconds
' and strToFPS to fill labels and PGB1. Crop and pad spinners can mirror opposite sides, refresh
' the preview through txtSequenceUpdate, and are turned into command-line switches by CropString
' and PadString.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Diagnostics.Process
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGridView
Imports System.Windows.Forms.DataGridViewColumn
Imports System.Windows.Forms.DataGridViewRow
Imports System.Windows.Forms.DataGridViewCell
Imports System.ComponentModel.Win32Exception
Imports System.Drawing
Imports System.Timers
Imports System.Management
#End Region

Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "DG Helpers"

    ''' <summary>
    ''' Opens an edit popup for the cell at the position held in dgTestInfo. The On/Off columns are
    ''' edited here with a single drop-down, and every other column goes to DG1_EditItems. The
    ''' popup's OK button is routed to EditWindow_CmdOk_Clicked, which depends on dgCellClicked to
    ''' know which cell to update.
    ''' </summary>
    Private Sub dgcMI_Edit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dgcMI_Edit.Click
        Dim cell = DG1.Item(dgTestInfo.ColumnIndex, dgTestInfo.RowIndex)
        Dim DG_EditCellEtcFrm As Form = New EditWindow

        'Get the OK button from the form
        With DG_EditCellEtcFrm
            Dim cmdOk As Button = CType(.Controls("cmdOk"), Button)
            'Hook up the OK button
            AddHandler cmdOk.Click, AddressOf EditWindow_CmdOk_Clicked

            ' Position the form on top of the cell that was clicked  and above the context menu.
            .Location = DG1.PointToScreen(New Point(DG1.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, True).Left, _
                                                    DG1.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, True).Bottom))
            ' Setup the Frm
            .Text = "Edit " & cell.OwningColumn.Name
            ' cmbItem1 and cmbItem2 belong to this form, not to the popup. cmbItem1 is placed in
            ' the popup only for this edit. DropDownList style limits the choice to the listed
            ' items.
            cmbItem1.DropDownStyle = ComboBoxStyle.DropDownList
            cmbItem2.DropDownStyle = ComboBoxStyle.DropDownList

            Dim enableCheck As Boolean
            'Setup the Form with the correct number of combobox

            If (cell.OwningColumn.Name = "Hi-Q" Or cell.OwningColumn.Name = "2-Pass" Or cell.OwningColumn.Name = "Encode" Or _
               cell.OwningColumn.Name = "- Ad(s)" Or cell.OwningColumn.Name = "Demux") Then
                'ONLY EDIT the selected cmb box
                .Controls.Remove(cmbItem2)
                .Controls.Add(cmbItem1)
                cmbItem1.Width = 70
                ' Centres the 70-pixel box horizontally. For example, on a popup 300 wide, X = 150
                ' - 35 = 115.
                cmbItem1.Location = New Point(.Width / 2 - cmbItem1.Width / 2, 10)
                cmbItem1.Items.Clear()
                Dim items() As String = {"On", "Off"}
                cmbItem1.Items.AddRange(items)

                'Set  cmb to the item in the Cell
                enableCheck = CType(cell.Value, Boolean)
                ' The cell value is converted to Boolean, so True shows On and False shows Off.
                If enableCheck = True Then
                    cmbItem1.Text = "On"
                Else
                    cmbItem1.Text = "Off"
                End If


                'Let the SubEdit routine know which dgCellClicked to edit
                dgCellClicked = cell

                ' Modal and owned by the grid, so the code after this point runs only once the
                ' popup has closed.
                .ShowDialog(DG1)
            Else
                'Edit the Video or Audio Comboboxes
                DG1_EditItems(dgTestInfo.RowIndex, dgTestInfo.ColumnIndex)
            End If


        End With
        ' cmbItem1 is taken out before Dispose because disposing a form also disposes its child
        ' controls. This keeps the shared combo box alive for the next edit.
        DG_EditCellEtcFrm.Controls.Remove(cmbItem1)
        DG_EditCellEtcFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Marks a row as failed with a message from the caller. The text goes into the row's Comments
    ''' cell, the row turns red, and the grid gets an error icon. EP1.Tag is used as a running error
    ''' count, so it must already hold a number; its text is converted and increased by one, so "2"
    ''' becomes 3. The progress bar is then hidden.
    ''' </summary>
    Private Sub DG_Error(ByVal inMsg As String, ByVal dgvRow As DataGridViewRow)
        Dim strOutMsg As String = inMsg
        'Cell is RED if there are any errors   set the error msg
        dgvRow.Cells.Item("Comments").Value = strOutMsg
        dgvRow.DefaultCellStyle.ForeColor = Color.Red
        EP1.SetIconAlignment(DG1, ErrorIconAlignment.TopRight)
        EP1.SetError(DG1, "See comments!")
        EP1.Tag = CInt(EP1.Tag.ToString + 1)

        PGB1.Visible = False

    End Sub
    ''' <summary>
    ''' Applies the same marking as DG_Error, but with a fixed wrong-file-type message stamped with
    ''' the current time. The tooltip names the failed step, so process "Demux" gives "Demux failed.
    ''' See comments for error description".
    ''' </summary>
    Private Sub DG_CommentsNG(ByVal process As String, ByVal dgvRow As DataGridViewRow)
        Dim strOutMsg As String = "Incorrect file type - " & Now
        'Cell is RED if there are any errors   set the error msg
        dgvRow.Cells.Item("Comments").Value = strOutMsg
        dgvRow.DefaultCellStyle.ForeColor = Color.Red
        EP1.SetIconAlignment(DG1, ErrorIconAlignment.TopRight)
        EP1.SetError(DG1, process & " failed. See comments for error description")
        EP1.Tag = CInt(EP1.Tag.ToString + 1)
        PGB1.Visible = False
    End Sub
    ''' <summary>
    ''' Success counterpart to the error helpers. Writes "&lt;process&gt; Done! &lt;time&gt;" into
    ''' Comments and resets the row to black, which clears any red left from an earlier failure. It
    ''' adds one to JobsCompleted but does not touch EP1, so an existing error icon stays.
    ''' </summary>
    Private Sub DG_CommentsOK(ByVal process As String, ByVal dgvRow As DataGridViewRow)

        dgvRow.Cells("Comments").Value = process & " Done! " & Now
        dgvRow.DefaultCellStyle.ForeColor = Color.Black
        JobsCompleted += 1
        PGB1.Visible = False
    End Sub
    ''' <summary>
    ''' Shows the CountDown form modally, centred on this form, so the caller waits until it closes.
    ''' </summary>
    Private Sub StartCountDown()

        Dim cntDown As Form = New CountDown
        cntDown.StartPosition = FormStartPosition.CenterParent
        cntDown.ShowDialog(Me)


    End Sub
    Private Sub tsMnuAbout_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tsMnuAbout.Click
        Dim AboutBox As Form = New AboutBox()
        AboutBox.ShowDialog(Me)
    End Sub


    ''' <summary>
    ''' Replaces the bracketed tail of a menu caption with the upper-cased file name of newMenuText.
    ''' pos is the zero-based index of "[", and Mid is one-based, so the cut starts at pos + 1.
    ''' Example: "Open [a.txt]" with "dir\b.kdp" gives pos 5 and removeText "[a.txt]", so the result
    ''' is "Open [B.KDP]".
    ''' </summary>
    Private Function changeMenuText(ByVal currentMenuText As String, ByVal newMenuText As String) As String

        Dim pos = currentMenuText.IndexOf("[")
        Dim removeText = Mid(currentMenuText, pos + 1, currentMenuText.Length + 1 - pos)
        changeMenuText = currentMenuText.Replace(removeText, "[" & UCase(IO.Path.GetFileName(newMenuText)) & "]")
    End Function

    ''' <summary>
    ''' cmbFieldOrder follows chkDnrlce's checked state. The handler also reruns on EnabledChanged.
    ''' </summary>
    Private Sub chkDnrlce_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDnrlce.CheckedChanged, chkDnrlce.EnabledChanged
        cmbFieldOrder.Enabled = chkDnrlce.Checked
    End Sub

    ''' <summary>
    ''' If a background job is running and the user closes the window, a Yes answer sets
    ''' processStoppedByUser and calls processKiller, while No cancels the close. Closes for other
    ''' reasons during a job go ahead without asking. When no job is running, saveMruList runs
    ''' first. The media player setting and the hidden-column state are saved even when the close
    ''' was cancelled.
    ''' </summary>
    Private Sub Configure_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Response As DialogResult

        Try

            If BGW1_IsWorking Then
                If e.CloseReason = CloseReason.UserClosing Then
                    Response = MessageBox.Show(CancelMsg(), "Close?", _
             MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If Response = DialogResult.Yes Then
                        processStoppedByUser = True
                        processKiller()
                    Else
                        e.Cancel = True
                    End If
                End If
            Else
                saveMruList()
                e.Cancel = False

            End If

        Catch ex As Win32Exception
            ErrorLogger(ex, "")

        End Try

        My.Settings.sFilePlayer = MediaPlayer

        SaveHiddenColsMemoryStr(False)

        ' A cancelled close keeps the window, so its file list keeps its handlers.
        If e.Cancel Then Exit Sub
        RemoveHandler lstFileNames.MouseDown, AddressOf Me.lstFileNames_MouseDown
        RemoveHandler lstFileNames.ItemSelectionChanged, AddressOf Me.lstFileNames_ItemSelectionChanged
        RemoveHandler lstFileNames.DoubleClick, AddressOf Me.DG_AddItem
        RemoveHandler lstFileNames.KeyDown, AddressOf Me.DG1_KeyDown


    End Sub


#End Region

#Region "Video Audio - Events"

    ''' <summary>
    ''' Sets the video quality caption from the bitrate box. Numeric text picks a range: 2 to 31 is
    ''' constant quality and 1000 to 9000 is a kbps bitrate. Numbers outside both ranges, such as
    ''' 500, leave the label unchanged. The 1:1 Copy sentinel also disables every non-label control
    ''' on tpVideoA except the bitrate, field-order and preset boxes. Other choices do not re-enable
    ''' those controls here.
    ''' </summary>
    Private Sub cmbBitrate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVideoBitrate.TextChanged, cmbVideoBitrate.SelectedIndexChanged
        ' Mono raises no TextChanged when a drop-down list changes its selection, so the
        ' selection change runs this too.
        Dim bitrate As Integer
        If Not (IsNumeric(cmbVideoBitrate.Text)) Then
            ' Non-numeric choices map to sentinels: MaxValue for Same Quality, MinValue for 1:1 Copy.
            ' Any other text leaves bitrate at 0, which no Case matches, so the label stays as it
            ' was.
            If cmbVideoBitrate.Text.ToUpper = MyConst.sameQuality.ToUpper Then bitrate = Int32.MaxValue
            If cmbVideoBitrate.Text.ToUpper = "1:1 Copy".ToUpper Then bitrate = Int32.MinValue

        Else
            ' The text is numeric here, so the implicit conversion to Integer succeeds. It rounds
            ' half to even, so "2.5" becomes 2.
            bitrate = cmbVideoBitrate.Text
        End If

        Select Case bitrate
            Case Is = (Int32.MinValue)
                lblBitrate.Text = "Quality - 1:1 Copy"
                For Each ctrl As Control In tpVideoA.Controls
                    ' Skipping the bitrate box keeps it usable, so another choice can still
                    ' replace 1:1 Copy.
                    If ctrl.Equals(cmbVideoBitrate) Then Continue For
                    If ctrl.Equals(cmbFieldOrder) Then Continue For
                    If ctrl.Equals(cmbPresets) Then Continue For
                    If Not TypeOf ctrl Is Label Then ctrl.Enabled = False  'exclude labels
                Next

            Case Is = (Int32.MaxValue)
                lblBitrate.Text = "Quality - Source Quality"

            Case 2 To 31
                lblBitrate.Text = "Quality - Constant Q"

            Case 1000 To 9000
                lblBitrate.Text = "Quality - Bitrate (kbps)"

        End Select
    End Sub
    ''' <summary>
    ''' Audio 1:1 Copy locks the codec, channel and sampling-rate boxes, and any other choice
    ''' unlocks them. Unlike the video box, this match is case-sensitive.
    ''' </summary>
    Private Sub cmbAudioBitrate_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAudioBitrate.SelectedValueChanged
        If Me.cmbAudioBitrate.Text = "1:1 Copy" Then
            Me.cmbAudioCodec.Enabled = False
            Me.cmbCHs.Enabled = False
            Me.cmbSamplingFreq.Enabled = False
        Else
            Me.cmbAudioCodec.Enabled = True
            Me.cmbCHs.Enabled = True
            Me.cmbSamplingFreq.Enabled = True
        End If
    End Sub


#End Region

#Region "Toolstrip Menu/Buttons - Events"

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click, btnRefresh.Click
        ' The menu item and the toolbar button both reload the file list by calling FillList with
        ' an empty string.
        FillList("")
    End Sub
    ''' <summary>
    ''' cmdFrmSize always restores the form to normal and shrinks it to MinimumSize. The toolbar
    ''' button and menu item instead toggle between maximized and normal, so a minimized form goes
    ''' straight to maximized.
    ''' </summary>
    Private Sub cmdFrmsize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnFrmSize.Click, mnuFrmSize.Click, cmdFrmSize.Click

        If sender.equals(cmdFrmSize) Then
            Me.WindowState = FormWindowState.Normal
            Me.Size = Me.MinimumSize
            Exit Sub
        End If


        If Me.WindowState <> FormWindowState.Maximized Then
            WindowState = FormWindowState.Maximized
            Exit Sub
        Else
            Me.WindowState = FormWindowState.Normal
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Saves the grid's jobs to a user-chosen file, and returns at once if the grid is empty. The
    ''' dialog opens in the current directory with the active project name already filled in, and it
    ''' appends the extension.
    ''' </summary>
    Private Sub tsMnuSaveJob_Click( _
    ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMI_SaveAs.Click, tsBtnSaveJob.Click

        If DG1.RowCount <= 0 Then Exit Sub

        'Get the file name
        Dim saveDialog As SaveFileDialog = New SaveFileDialog
        With saveDialog
            .Filter = "Kiss Job File(*.kdp)|*.kdp"
            .Title = "Save Job File As"
            .InitialDirectory = CurDir()
            .FileName = MyConst.ActiveProjectName
            .AddExtension = True
            .DefaultExt = ".kdp"
            ' Cancel keeps the preset name, so only OK may write the file.
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        End With

        ' Guards against a blank name even after OK. The chosen path and DG1 are then handed to a
        ' JobHandler.
        If saveDialog.FileName <> "" Then
            Dim jobWriter As New JobHandler(saveDialog.FileName, DG1)

            jobWriter.WriteGridToFileOrMemory()

        End If

    End Sub

    ''' <summary>
    ''' Opens one or more job files. Each chosen path that exists and ends with the lowercase ".kdp"
    ''' is added as a new project, so a name ending in ".KDP" is skipped. Cancelling the dialog
    ''' leaves FileNames empty, so the loop does nothing. RestoreDirectory puts the current
    ''' directory back after the dialog closes.
    ''' </summary>
    Private Sub tsMI_OpenJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMI_OpenJob.Click, tsMnuOpenFiles.Click

        Dim openDialog As New OpenFileDialog
        With openDialog
            .Filter = "Kiss project file(*.kdp)|*.kdp"
            .Title = "Select project file to open"
            .InitialDirectory = CurDir()
            .Multiselect = True
            .RestoreDirectory = True
            .ShowDialog(Me)
        End With

        For Each fileName As String In openDialog.FileNames
            If System.IO.File.Exists(fileName) And fileName.EndsWith(".kdp") Then
                AddNewProject(ProjectType.AddNewMultiInstance_DragDrop, fileName)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Keeps the Save As menu item's enabled state the same as the toolbar save button's, whichever
    ''' code changes the button.
    ''' </summary>
    Private Sub tsMnuSaveJob_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnSaveJob.EnabledChanged
        tsMI_SaveAs.Enabled = tsBtnSaveJob.Enabled
    End Sub

#End Region

#Region "Tools - Events"

    Private Sub cmdDonate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDonate.Click
        ProcessStarter("http://downloads.example/Donations.html")
    End Sub

    Private Sub cmdDonate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDonate.MouseDown
        Methods.btnDonationClicked(e.Button)
    End Sub

    ''' <summary>
    ''' Shared by the three priority menu items. It unchecks every item in the drop-down, checks the
    ''' clicked one, and maps its caption to a priority class, with Low becoming BelowNormal. The
    ''' value is stored in tsMI_ProcessPriority.Tag and applied to this application and to each
    ''' process ID in processesRunning.
    ''' </summary>
    Private Sub setProcessPriority(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles NormalToolStripMenuItem.Click, HighToolStripMenuItem.Click, LowToolStripMenuItem.Click

        Dim priorityClass As Short
        Dim oProcess As Process

        For Each tMi As ToolStripMenuItem In tsMI_ProcessPriority.DropDownItems
            tMi.Checked = False
        Next


        Dim selTsi As ToolStripMenuItem = sender
        selTsi.Checked = True


        Select Case selTsi.Text
            Case "High"
                priorityClass = ProcessPriorityClass.High
            Case "Normal"
                priorityClass = ProcessPriorityClass.Normal
            Case "Low"
                priorityClass = ProcessPriorityClass.BelowNormal
        End Select

        'Clear Old Values
        tsMI_ProcessPriority.Tag = Nothing
        tsMI_ProcessPriority.Tag = CInt(priorityClass)

        'Set process and threads running at this level
        GetCurrentProcess().PriorityClass = priorityClass

        'Set all processes that are running at this level
        Try
            For j As Integer = 0 To (processesRunning.Count - 1)
                ' GetProcessById throws ArgumentException for an ID that is no longer running. The
                ' catch is outside the loop, so the first failing ID stops the loop and any later
                ' IDs keep their old priority.
                oProcess = GetProcessById(processesRunning(j))
                GetProcessById(oProcess.Id).PriorityClass = priorityClass
            Next
        Catch ex As Win32Exception
        Catch ex As ArgumentException
        End Try


    End Sub

#End Region

#Region "Encode Func - Events"

    ''' <summary>
    ''' Progress as a percentage of the source length: the seconds reported by strToSeconds divided
    ''' by SrcLengthInSecs. For example, 300 s of a 1200 s source gives 25.
    ''' </summary>
    Private ReadOnly Property PercentDone() As Double
        Get
            Return (strToSeconds() / SrcLengthInSecs) * 100
        End Get
    End Property

    ''' <summary>
    ''' Animates a scanning indicator while TotalTimeSw runs. Each tick adds one "&lt;" and one
    ''' "&gt;" around "Scanning", and after six of each both reset, so the text cycles from
    ''' &lt;Scanning&gt; to &lt;&lt;&lt;&lt;&lt;&lt;Scanning&gt;&gt;&gt;&gt;&gt;&gt;.
    ''' </summary>
    Private Sub comskipProgressTimer_Tick(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles comskipProgressTimer.Elapsed

        If Not TotalTimeSw.IsRunning Then Exit Sub

        Dim ellipses As String
        If addDotL.Length > 5 Then addDotL = "" : addDotR = ""
        addDotL += "<" : addDotR += ">"

        ellipses = addDotL & "Scanning" & addDotR

        lblComSkipV.Text = ellipses : lblComSkipA.Text = ellipses
    End Sub

    ''' <summary>
    ''' Reports demux throughput. The size of each demuxed file, or 0 if it does not exist yet, is
    ''' divided by the elapsed seconds to give an average kB/s; for example, 6,000,000 bytes after
    ''' 10 s gives 600 kB/s. Nothing is shown before the first second, which also avoids dividing by
    ''' zero. Errors are logged rather than raised.
    ''' </summary>
    Private Sub demuxProgressTimer_Tick(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles demuxProgressTimer.Elapsed
        Dim aSize As Long
        Dim vSize As Long
        Dim avgVBitrate As Double
        Dim avgABitrate As Double
        Dim senconds As Integer

        Try

            If System.IO.File.Exists(DemuxedVideoPath) Then vSize = New System.IO.FileInfo(DemuxedVideoPath).Length

            If System.IO.File.Exists(DemuxedAudioPath) Then aSize = New System.IO.FileInfo(DemuxedAudioPath).Length
            If Not TotalTimeSw.IsRunning Then Exit Sub
            ' Assigning the Double to an Integer rounds it, so 0.6 s already counts as 1 second.
            senconds = demuxSw.Elapsed.TotalSeconds
            If Not IsNumeric(senconds) Then Exit Sub

            If senconds >= 1 Then
                avgVBitrate = Math.Round((vSize / senconds) / 1000, 3)
                avgABitrate = Math.Round((aSize / senconds) / 1000, 3)
                lblVideoData.Text = String.Format("Video Data:  {0} @ {1} kb/s", fmtByteToKiloBytes(vSize), avgVBitrate.ToString("#.##0"))
                lblAudioData.Text = String.Format("Audio Data:  {0} @ {1} kb/s", fmtByteToKiloBytes(aSize), avgABitrate.ToString("#.##0"))

                ShowProgress(demuxSw.Elapsed.TotalSeconds)
            End If

        Catch ex As Exception
            ErrorLogger(ex, "")
        End Try


    End Sub

    ''' <summary>
    ''' Updates the encode status line on each tick while TotalTimeSw runs. A tick is skipped until
    ''' a positive time or fps value is available, and the progress and remaining time then come
    ''' from encodeSw.
    ''' </summary>
    Private Sub encodeTimer_Tick(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles encodeProgressTimer.Elapsed

        Try
            If Not TotalTimeSw.IsRunning Then Exit Sub

            Select Case MyConst.ActiveJobType
                ' FLV runs report progress in seconds, all other jobs in frames and fps.
                Case frameJobType.J_FLV, frameJobType.K_YouTube_Up
                    If strToSeconds() <= 0 Then Exit Sub
                    lblProgramData.Text = String.Format("Saving Frame:  @ {0} secs of {1} secs", _
                                                    strToSeconds(), SrcLengthInSecs)
                Case Else
                    If strToFPS() <= 0 Then Exit Sub
                    lblProgramData.Text = String.Format("Saving Frame:  {0} @ {1} fps", _
                                                    strToFrameCount(), Math.Round(strToFPS, 0))
            End Select

            ShowProgress(encodeSw.Elapsed.TotalSeconds)


        Catch ex As Exception
            ErrorLogger(ex, "")
        End Try


    End Sub

    ''' <summary>
    ''' Shows the total elapsed job time rounded to whole seconds, so 125.6 s shows as 00:02:06.
    ''' </summary>
    Private Sub TimeElapsed_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles durationProgresslTimer.Elapsed
        Dim clockTime As TimeSpan = TimeSpan.FromSeconds(Math.Round(TotalTimeSw.Elapsed.TotalSeconds, 0))
        lblDuration.Text = "Elapsed:  " & clockTime.ToString()
    End Sub

    ''' <summary>
    ''' Estimates the time left from the average rate so far. pctPerSec is the percent done per
    ''' elapsed second, the total time is 100 / pctPerSec, and the remaining time is that total
    ''' minus span. Example: 25% after 60 s gives 0.4167 %/s, a 240 s total and 180 s (00:03:00)
    ''' remaining. The bar takes the rounded percentage only while it does not exceed PGB1.Maximum.
    ''' </summary>
    Private Sub ShowProgress(ByVal span As Double)
        Dim pctPerSec As Double = PercentDone / span
        Dim PB As Integer
        lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds(Math.Round(((100 / pctPerSec) - span), 0)).ToString()
        PB = Math.Round(PercentDone, 0)
        If PB <= PGB1.Maximum() Then PGB1.Value = PB

    End Sub


#End Region


#Region "FromFormPainter"

    ''' <summary>
    ''' Passes the form's current fore and back colours to frmFormPainter through its Tag before
    ''' showing it modally.
    ''' </summary>
    Private Sub tsmi_Define_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_Define.Click
        Dim frmFP As Form = frmFormPainter
        Dim defaultColors() As Color = {Me.ForeColor, Me.BackColor}
        frmFP.Tag = defaultColors
        frmFP.ShowDialog(Me)

    End Sub


#End Region

#Region "TestSupport"

    ''' <summary>
    ''' Ticks the theme item unless the saved theme is "None", then shows the saved theme name in
    ''' the themes combo box. Its Tag holds "CancelEvent" only during that text assignment and is
    ''' cleared straight after.
    ''' </summary>
    Private Sub tsmi_Appearance_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmi_Appearance.DropDownOpened
        Select Case My.Settings.sActiveTheme
            Case "None" : ts_miTheme.Checked = False
            Case Else : ts_miTheme.Checked = True
        End Select
        ts_miTheme.DropDownItems("tsmi_ThemesComboBox").Tag = "CancelEvent"
        ts_miTheme.DropDownItems("tsmi_ThemesComboBox").Text = My.Settings.sActiveTheme
        ts_miTheme.DropDownItems("tsmi_ThemesComboBox").Tag = Nothing
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel white frame at lblStatus's location and size on each paint of the group box.
    ''' The pen is created for each paint and then disposed.
    ''' </summary>
    Private Sub grpStats_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles grpStats.Paint
        'draw a border
        Dim rec As New Rectangle(lblStatus.Location, lblStatus.Size)
        Dim rectplen As New Pen(Color.White, 2)

        e.Graphics.DrawRectangle(rectplen, rec)
        e.Dispose()

        rectplen.Dispose()

    End Sub

    ''' <summary>
    ''' Repaints the group box whenever the status label changes size, so the frame drawn in
    ''' grpStats_Paint follows the new bounds.
    ''' </summary>
    Private Sub lblStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStatus.Resize
        grpStats.Refresh()

    End Sub

#End Region

#Region "Crop and Pad Events and Functions"

    ''' <summary>
    ''' When chkSyncCrop is checked, changing one side copies its value to the opposite side (top
    ''' with bottom, left with right). Setting the opposite side raises this handler again, which
    ''' copies the same value back; because that value is unchanged, no further event fires and the
    ''' chain stops. txtSequenceUpdate runs on every change.
    ''' </summary>
    Private Sub upDnCrop_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles upDnCropTop.ValueChanged, upDnCropBtm.ValueChanged, upDnCropLeft.ValueChanged, upDnCropRight.ValueChanged

        If chkSyncCrop.Checked Then
            Dim crop As NumericUpDown = sender
            Dim sender_Name As String = crop.Name

            Select Case sender_Name
                Case upDnCropBtm.Name : upDnCropTop.Value = crop.Value
                Case upDnCropTop.Name : upDnCropBtm.Value = crop.Value
                Case upDnCropRight.Name : upDnCropLeft.Value = crop.Value
                Case upDnCropLeft.Name : upDnCropRight.Value = crop.Value
            End Select
        End If
        txtSequenceUpdate()

    End Sub

    ''' <summary>
    ''' Builds crop switches from the four spinners in top, bottom, left, right order, skipping any
    ''' that are zero or disabled. Each switch ends with a space, so top 8, bottom 8 and left 0 give
    ''' "-croptop 8 -cropbottom 8 ", and all zeros give an empty string.
    ''' </summary>
    Private Function CropString() As String
        Dim multiOptions() As String = {"-croptop ", "-cropbottom ", "-cropleft ", "-cropright "}
        Dim upDnCtrls() As NumericUpDown = {upDnCropTop, upDnCropBtm, upDnCropLeft, upDnCropRight}
        Dim outString As String
        outString = ""
        For x = 0 To upDnCtrls.GetUpperBound(0)
            If upDnCtrls(x).Value >= 1 And upDnCtrls(x).Enabled Then outString += multiOptions(x) & upDnCtrls(x).Value & Space(1)
        Next
        Return outString
    End Function
    ''' <summary>
    ''' Rejects odd top and bottom crop values: it shows an error, resets the spinner to 0 and
    ''' cancels validation, which keeps focus on the control.
    ''' </summary>
    Private Sub upDnCrop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles upDnCropTop.Validating, upDnCropBtm.Validating
        Dim crop As NumericUpDown = sender

        If crop.Value <= 0 Then e.Cancel = False
        If IsOddNumber(crop.Value) Then
            MessageBox.Show("Crop size must be a mutiple of 2.", "Crop Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            crop.Value = 0
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Applies the same odd-value rule as upDnCrop_Validating to the left and right crop spinners.
    ''' </summary>
    Private Sub upDnCropClone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles upDnCropLeft.Validating, upDnCropRight.Validating
        Dim crop As NumericUpDown = sender

        If crop.Value <= 0 Then e.Cancel = False
        If IsOddNumber(crop.Value) Then
            MessageBox.Show("Crop size must be a mutiple of 2.", "Crop Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            crop.Value = 0
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Mirrors opposite pad sides when chkSyncPad is checked, in the same way as the crop handler,
    ''' and refreshes the preview on every change.
    ''' </summary>
    Private Sub upDnPad_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDnPadTop.ValueChanged, upDnPadBtm.ValueChanged, UpDnPadLeft.ValueChanged, upDnPadRight.ValueChanged
        If chkSyncPad.Checked Then
            Dim pad As NumericUpDown = sender
            Dim sender_Name As String = pad.Name
            Select Case sender_Name
                Case upDnPadBtm.Name : UpDnPadTop.Value = pad.Value
                Case UpDnPadTop.Name : upDnPadBtm.Value = pad.Value
                Case upDnPadRight.Name : UpDnPadLeft.Value = pad.Value
                Case UpDnPadLeft.Name : upDnPadRight.Value = pad.Value
            End Select
        End If

        txtSequenceUpdate()
    End Sub

    ''' <summary>
    ''' Builds pad switches in the same way as CropString. For example, a left pad of 16 alone gives
    ''' "-padleft 16 ".
    ''' </summary>
    Private Function PadString() As String
        Dim multiOptions() As String = {"-padtop ", "-padbottom ", "-padleft ", "-padright "}
        Dim upDnCtrls() As NumericUpDown = {UpDnPadTop, upDnPadBtm, UpDnPadLeft, upDnPadRight}
        Dim outString As String
        outString = ""
        For x = 0 To upDnCtrls.GetUpperBound(0)
            If upDnCtrls(x).Value >= 1 And upDnCtrls(x).Enabled Then _
            outString += multiOptions(x) & upDnCtrls(x).Value & Space(1)
        Next
        Return outString
    End Function

    Private Sub upDnPad_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles UpDnPadTop.Validating, upDnPadBtm.Validating, UpDnPadLeft.Validating, upDnPadRight.Validating
        Dim pad As NumericUpDown = sender
        Dim bitCheck As Integer

        If pad.Value <= 0 Then e.Cancel = False

        ' CInt rounds the value before Mod 2, so a fractional value such as 3.4 becomes 3, gives
        ' remainder 1 and is rejected.
        bitCheck = CInt(pad.Value) Mod 2

        If bitCheck >= 1 Then
            MessageBox.Show("Pad size must be a mutiple of 2.", "Pad Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            pad.Value = 0
            e.Cancel = True
        End If
    End Sub


#End Region

End Class


End Namespace
