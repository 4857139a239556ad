' Part of the main form that reacts to project grids being added or removed, edits crop/pad
' settings in a temporary dialog, adds, loads and deletes encoding presets, and sends files to a
' portable device. Presets are read from XML: each section is matched to a settings page, and each
' entry sets the control with the same name on that page. Device transfers take one of two paths.
' In mass-storage mode WpdMscMove copies the file itself in chunks and reports progress through
' MscCopyUpdate. In MTP mode WpdMtpMove runs an external tool, and a one-second timer polls a
' process tracer. Both paths open and close the wait state through wpdCopyWait with DoEndWait
' False and then True, marshalled onto the UI thread with Invoke.
Imports Encode_It.Modules
Imports Encode_It.MyConst
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Math
Imports System.Timers
Imports System.Xml
Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Grid Events"

    ''' <summary>
    ''' Runs when a project's grid is placed in the output group. The new grid becomes DG1, the
    ''' form-wide grid the other handlers write to, and it gets its handlers, its size and the
    ''' user's saved column visibility.
    ''' </summary>
    Private Sub grpOutput_Conrol_Project_Added(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles grpOutput.ControlAdded
        If TypeOf e.Control Is DataGridView Then
            UpdateTitle(MyConst.ActiveProjectName)
            DG1 = e.Control
            DG1_AddHandlers()
            SetDgvSize(DG1)

            'Hide any columns that were not selected to be displayed
            For Each dgvc As DataGridViewColumn In DG1.Columns
                ' SavedHiddenColsLst(True) is called again for every column, and any column whose
                ' name it contains is hidden.
                If SavedHiddenColsLst(True).Contains(dgvc.Name) Then dgvc.Visible = False
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Removes the active project's menu entry and its grid, then activates the project that is now
    ''' last. At least two projects must exist, so one always stays.
    ''' </summary>
    Private Sub tsBtnRemovePrj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim c As Integer = tsmiProjects.DropDownItems.Count
        If c < 2 Then Exit Sub
        ' c is counted before this removal, so c - 2 is the last index afterwards. For example,
        ' with 3 projects c is 3, two remain, and index 1 is activated. ActivePrjTsmi still refers
        ' to the removed item, so its Tag (the grid) can still be used on the next line.
        tsmiProjects.DropDownItems.Remove(MyConst.ActivePrjTsmi)
        'Remove Data Grid from groupbox
        grpOutput.Controls.Remove(ActivePrjTsmi.Tag)
        'Make last project in list active
        projectItemClicked(tsmiProjects.DropDownItems(c - 2), Nothing)
    End Sub

#Region "Audio Tab"

    ''' <summary>
    ''' Shows the sending control's Tag in ToolTipText; the text typed into the control is not used.
    ''' </summary>
    Private Sub txtAsync_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ToolTipText.Text = sender.tag
    End Sub

    Private Sub tsmiEditCoomskip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ProcessStarter is handed the Comskip.ini path in the engine folder.
        ProcessStarter(EngFolder & "Comskip.ini")
    End Sub

#End Region

    ''' <summary>
    ''' Accepts only positive even numbers. "640" passes. "7" fails as odd. "0" is even but fails
    ''' the &lt;= 0 test. Non-numeric text makes the Not (...) part True, so OrElse skips the
    ''' numeric comparison. On failure the text is selected and focus stays in the box.
    ''' </summary>
    Private Sub txtCustWidth_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim owner As TextBox = CType(sender, TextBox)
        If Not (IsNumeric(owner.Text) AndAlso Not IsOddNumber(owner.Text)) OrElse owner.Text <= 0 Then
            MessageBox.Show("Frame width and height must be a multiple of 2.", "Frame Size Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            owner.SelectAll()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Hosts the tpaVideoB page in a temporary modal dialog, then puts the page back at index 1 of
    ''' tabCtrlSettings. btnShowCropPad_Click writes the crop/pad result into the selected grid rows
    ''' before closing the dialog, so the grid keeps the edit while the form controls return to
    ''' their stored values.
    ''' </summary>
    Private Sub ShowCropPadWindow(ByVal windowLocation As Point)
        'Store the original values incase the user hits cancel
        Dim cpVals() As Integer = {upDnCropBtm.Value, upDnCropTop.Value, upDnCropLeft.Value, upDnCropRight.Value, _
                                   upDnPadBtm.Value, UpDnPadTop.Value, UpDnPadLeft.Value, upDnPadRight.Value}
        Dim ccpVals() As Boolean = {chkCrop.Checked, chkPad.Checked}

        ' The dialog is the settings tab's size plus 20 pixels of height.
        Dim cpdlgFSize As Size = tabCtrlSettings.Size + New Size(0, 20)
        Dim cpdlg As New Form
        With cpdlg
            .Text = "Edit Crop/Pad Settings"
            .FormBorderStyle = FormBorderStyle.FixedToolWindow
            .Size = cpdlgFSize
            .StartPosition = FormStartPosition.Manual
            ' Subtracting the dialog's height puts its bottom edge at windowLocation, so it opens
            ' above that point.
            .Location = windowLocation - New Size(0, cpdlg.Height)
            btnShowCropPad.Enabled = True
            .ShowInTaskbar = False
            .ShowIcon = False
        End With

        Dim tpCropPad As New TabControl With {.Size = tabCtrlSettings.Size}
        ' A control has one parent, so adding tpaVideoB here takes it off tabCtrlSettings until
        ' the Insert after ShowDialog returns.
        tpCropPad.Controls.Add(tpaVideoB)
        cpdlg.Controls.Add(tpCropPad)
        cpdlg.ShowDialog(Me)

        tabCtrlSettings.TabPages.Insert(1, tpaVideoB)
        cpdlg.Dispose()
        'Restore original values
        upDnCropBtm.Value = cpVals(0)
        ' The values are restored in the same order they were stored in cpVals: crop bottom, top,
        ' left, right, then pad bottom, top, left, right.
        upDnCropTop.Value = cpVals(1)
        upDnCropLeft.Value = cpVals(2)
        upDnCropRight.Value = cpVals(3)
        upDnPadBtm.Value = cpVals(4)
        UpDnPadTop.Value = cpVals(5)
        UpDnPadLeft.Value = cpVals(6)
        upDnPadRight.Value = cpVals(7)
        chkCrop.Checked = ccpVals(0)
        chkPad.Checked = ccpVals(1)
    End Sub

#Region "Video Tab"

    ''' <summary>
    ''' Builds the crop/pad string and marks crop and pad as On or Off from whether the string
    ''' contains "-crop" or "-pad". A string with "-crop" but no "-pad" gives " On | Off". Both
    ''' values are written to every selected grid row.
    ''' </summary>
    Private Sub btnShowCropPad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cpr As String = getCropPadResize(False, 0, 0, frameJobType.P_None)
        Dim cropOnOff As String = "Off"
        Dim padOnOff As String = "Off"
        If cpr.Contains("-crop") Then cropOnOff = "On"
        If cpr.Contains("-pad") Then padOnOff = "On"

        Dim cropPadInfo As String = Space(1) & cropOnOff & " | " & padOnOff

        'Fill datagridview where row is selected
        For Each dgvr As DataGridViewRow In DG1.SelectedRows
            dgvr.Cells("CropPadSize").Value = cpr
            dgvr.Cells(" - | +").Value = cropPadInfo
        Next

        btnShowCropPad.Enabled = False
        'Close Crop/Pad Window
        Dim f As Form = btnShowCropPad.Parent.Parent.Parent
        f.Close()
    End Sub

    ''' <summary>
    ''' Opens the new-preset dialog with the current preset index, the processing group, a copy of
    ''' the preset names and the audio and video pages.
    ''' </summary>
    Private Sub btnAddPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sAdd As New frmNewPreset
        sAdd.SelectedIndex = ActivePresetIndex
        sAdd.tpSettings = grpProcessing
        sAdd.PreSetList = New ArrayList(cmbPresets.Items)
        ' These four controls are detached before the pages go to frmNewPreset and re-added after
        ' it closes, so the dialog shows the pages without them. Add appends each control to the
        ' end of its page's Controls collection.
        tpAudio.Controls.Remove(ToolTipText)
        tpVideoA.Controls.Remove(cmbPresets)
        tpVideoA.Controls.Remove(txtVideoCodec)
        tpVideoA.Controls.Remove(txtVideoFmt)
        sAdd.tpAudio = tpAudio
        sAdd.tpVideo = tpVideoA
        sAdd.ShowDialog(Me)
        tpAudio.Controls.Add(ToolTipText)
        tpVideoA.Controls.Add(cmbPresets)
        tpVideoA.Controls.Add(txtVideoCodec)
        tpVideoA.Controls.Add(txtVideoFmt)
        'add presetset to preset list
        AddPresetToList(sAdd.PresetAdded)
    End Sub

    ''' <summary>
    ''' An empty name means the dialog added no preset. Otherwise ComboBox.Items.Add returns the new
    ''' item's index, and that index becomes the active preset, so the new entry is selected. The
    ''' name is also added to the user preset list alUserRW.
    ''' </summary>
    Private Sub AddPresetToList(ByVal PreSetAdded As String)
        If PreSetAdded = "" Then Exit Sub
        'Add new preset to combobox and select it
        ActivePresetIndex = CType(cmbPresets.Items.Add(PreSetAdded), frameJobType)
        'add preset name to list
        alUserRW.Add(PreSetAdded)
    End Sub

    Private Sub Read_XML_Settings(ByVal PresetName As String)
        Dim xmldoc As New XmlDocument
        ' The file comes from the preset name, and the same name, quoted by XPathLiteral, selects
        ' the matching Preset element inside it.
        xmldoc.Load(GetPresetFileNameByPreset(PresetName))
        Dim xmlnode As XmlNodeList
        ' If no Preset element matches, SelectSingleNode returns Nothing and reading ChildNodes
        ' throws.
        xmlnode = xmldoc.SelectSingleNode("//Preset[@name=" & XPathLiteral(PresetName) & "]").ChildNodes
        For Each kidNode As XmlNode In xmlnode
            Dim seachCol As Control.ControlCollection = Nothing
            ' Only these four section names choose a control collection; each entry is looked up
            ' in the chosen collection.
            Select Case kidNode.Name
                Case "Audio"
                    seachCol = tpAudio.Controls
                Case "Video"
                    seachCol = tpVideoA.Controls
                Case "Settings"
                    seachCol = grpProcessing.Controls
                Case "WPD"
                    seachCol = tpDevices.Controls
            End Select

            For Each kid2Node As XmlNode In kidNode.ChildNodes
                Dim NodeName As String = kid2Node.Attributes.GetNamedItem("name").Value
                Dim NodeValue As String = kid2Node.InnerText

                ' Controls.Item looks up a direct child by Name. With no match it returns Nothing,
                ' none of the TypeOf branches apply, and the entry is skipped.
                Dim c As Control = seachCol.Item(NodeName)
                If TypeOf c Is System.Windows.Forms.ComboBox Then
                    Dim cb As System.Windows.Forms.ComboBox = CType(c, ComboBox)
                    ' "ControlOff" disables the control and leaves its value alone.
                    If NodeValue = "ControlOff" Then
                        cb.Enabled = False
                    Else
                        cb.Enabled = True
                        cb.SelectedItem = NodeValue
                        ' A value not in the list is added and then selected, so saved values that
                        ' are not in the list still load.
                        If Not cb.Items.Contains(NodeValue) Then
                            cb.Items.Add(NodeValue)
                            cb.SelectedItem = NodeValue
                        End If
                    End If
                ElseIf TypeOf c Is System.Windows.Forms.TextBox Then
                    Dim tb As System.Windows.Forms.TextBox = CType(c, TextBox)
                    If NodeValue = "ControlOff" Then
                        tb.Enabled = False
                    Else
                        tb.Enabled = True
                        tb.Text = NodeValue
                    End If
                ElseIf TypeOf c Is System.Windows.Forms.CheckBox Then
                    Dim chkBox As System.Windows.Forms.CheckBox = CType(c, CheckBox)
                    If NodeValue = "ControlOff" Then
                        ' Turning off the send-to-device box disables the whole devices page, the
                        ' box included.
                        If chkBox.Equals(chkSendToWpd) Then
                            For Each ctrl As Control In tpDevices.Controls
                                ctrl.Enabled = False
                            Next
                        Else
                            chkBox.Enabled = False
                        End If
                    ElseIf NodeValue = "ControlOn" Then
                        chkBox.Enabled = True
                    Else
                        chkBox.Enabled = True
                        ' The text must convert to Boolean, as "True" or "False" do. An unchecked
                        ' send-to-device box disables the rest of the devices page, as
                        ' chkSendToWpd_CheckedChanged does.
                        chkBox.Checked = CType(NodeValue, Boolean)
                        If chkBox.Equals(chkSendToWpd) AndAlso Not chkBox.Checked Then
                            For Each ctrl As Control In tpDevices.Controls
                                If Not ctrl.Equals(chkSendToWpd) Then ctrl.Enabled = False
                            Next
                        End If
                    End If
                ElseIf TypeOf c Is System.Windows.Forms.RadioButton Then
                    Dim rdButton As System.Windows.Forms.RadioButton = CType(c, RadioButton)
                    If NodeValue = "ControlOff" Then
                        rdButton.Enabled = False
                    ElseIf NodeValue = "ControlOn" Then
                        rdButton.Enabled = True
                    Else
                        rdButton.Enabled = True
                        rdButton.Checked = CType(NodeValue, Boolean)
                    End If
                End If
            Next
        Next

    End Sub

#Region "Delete Preset"

#End Region

#End Region

    ''' <summary>
    ''' The Delete key deletes the selected preset, except a static preset listed in alStaticRW.
    ''' </summary>
    Private Sub cmbPresets_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Do not allow removal of any Static Preset
        If IsInArrayLst(ActivePreset, alStaticRW) Then Exit Sub
        If e.KeyCode = Keys.Delete Then DelActivePreset()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the preset from the combo box, deletes its file and
    ''' removes it from the user list.
    ''' </summary>
    Private Sub DelActivePreset()
        'Get Active Preset Index before deletion
        Dim ind As Integer = CInt(ActivePresetIndex)
        'Get Active Preset Name before deletion
        Dim presetName As String = ActivePreset
        Dim Result As MsgBoxResult = MessageBox.Show(String.Format("Delete Preset '{0}'", presetName), "Delete Preset", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Any answer other than No deletes. MessageBox returns a DialogResult, compared here with
        ' MsgBoxResult.No, which has the same underlying value.
        If Result <> MsgBoxResult.No Then
            cmbPresets.Items.RemoveAt(ind)
            'Delete Preset XML File and remove preset from list and return updated list for saving
            alUserRW.Remove(PresetDeleter(presetName))
            ' The preset just above the deleted one becomes active. Removing item 3 makes 2
            ' active; removing item 0 gives -1.
            ActivePresetIndex = ind - 1
        End If
    End Sub

#Region "Delete Context Menu"

    Private Sub DeleteItem_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        'Do not allow removal of any Static Preset
        If IsInArrayLst(ActivePreset, alStaticRW) Then Exit Sub
        ' The context-menu path applies the same static-preset guard as the Delete key.
        DelActivePreset()
    End Sub

#End Region

    ''' <summary>
    ''' Copies a file to a mass-storage device in 800,000-byte chunks on a worker thread and sends
    ''' progress to the UI through Invoke. PID -1 tells wpdCopyWait not to start the process tracer.
    ''' File.Create overwrites any existing destination file.
    ''' </summary>
    Private Sub WpdMscMove(ByVal SrcFileName As String, ByVal DestFileName As String)
        Dim BinaryWriter As New BinaryWriter(File.Create(DestFileName))
        Dim BinaryReader As New BinaryReader(File.OpenRead(SrcFileName))
        Try
            Dim FileLen As Long = BinaryReader.BaseStream.Length
            Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
            Me.Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {SrcFileName, False, -1})

            Dim BytesWritten As Long
            Do
                'Break from loop if user cancels
                If processStoppedByUser Then
                    sw.Stop()
                    BinaryReader.Close()
                    BinaryWriter.Close()
                    File.Delete(DestFileName)
                    Throw New ProcessStoppedByUserException("Transfer canceled by user!")
                Else
                    BinaryWriter.Write(BinaryReader.ReadBytes(800000))
                End If

                BytesWritten = BinaryWriter.BaseStream.Length
                ' The rate is bytes per millisecond, which is about KB/s.
                Dim writeRate As Single = BytesWritten / sw.ElapsedMilliseconds
                ' Example with a 2,000,000-byte file: after each chunk the file holds 800,000,
                ' 1,600,000 and then 2,000,000 bytes, that is 40%, 80% and 100%, and the loop
                ' ends. An empty file reports 100% and the loop runs once.
                Dim PctWritten As Integer = If(FileLen > 0, CInt(BytesWritten / FileLen * 100), 100)
                Me.Invoke(New MscCopyUpdate_Invoker(AddressOf MscCopyUpdate), New Object() {PctWritten, BytesWritten, writeRate, sw.Elapsed.TotalSeconds, FileLen})
            Loop Until BytesWritten >= FileLen
            Me.Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {SrcFileName, True, -1})
            sw.Stop()
        Finally
            BinaryReader.Close()
            BinaryWriter.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Remaining time is the file length divided by the rate in bytes per second (writeRate *
    ''' 1000), minus the elapsed seconds. Example: 10,000,000 bytes at 5,000 bytes/ms gives 2 s in
    ''' total; after 0.8 s that leaves 1.2, which rounds to 00:00:01.
    ''' </summary>
    Private Sub MscCopyUpdate(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Single, ByVal span As Double, ByVal SrcFileLength As Long)
        PGB1.Value = pctWritten
        lblProgramData.Text = String.Format("   Transferring: {0}% to device @ {1} KB/s", pctWritten, writeRate)
        lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds(Round((SrcFileLength / (writeRate * 1000)) - span, 0)).ToString
    End Sub

    ''' <summary>
    ''' Sends a file to an MTP device through the external WMDMCMD.exe tool. The path is relative to
    ''' the current working directory. The tool's process ID is kept in processesRunning while the
    ''' tool runs.
    ''' </summary>
    Private Sub WpdMtpMove(ByVal filename As String, ByVal DeviceID As Integer, ByVal DestDir As String)
        Dim WpdCopy As New Process()
        Dim toolOutput As String = ""
        Try
            With WpdCopy.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
                .FileName = "Engines\WMDMCMD.exe"
                .RedirectStandardOutput = True
                AddHandler WpdCopy.Exited, AddressOf killProcess
            End With
            ' The file name and destination go into the arguments exactly as passed; wpdCopyWait
            ' strips double quotes from the name only before using it for display and for reading
            ' the file length.
            WpdCopy.StartInfo.Arguments = String.Format("copy /O /I {0} {1}\{2}", filename, DeviceID, DestDir)
            WpdCopy.Start()
            processesRunning.Add(WpdCopy.Id)
            Me.Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {filename, False, WpdCopy.Id})
            ' Standard output is read to the end before WaitForExit, so the tool cannot block on a
            ' full output pipe while the form waits for it to exit.
            toolOutput = WpdCopy.StandardOutput.ReadToEnd()
            WpdCopy.WaitForExit()

            Me.Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {"", True, 0})
            processesRunning.Remove(WpdCopy.Id)
        Catch ex As Exception
            ' Any output captured before the failure is logged with the exception, and the wait
            ' state is still ended so the UI does not stay in transfer mode.
            ErrorLogger(ex, toolOutput)
            Me.Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {"", True, 0})
        End Try
    End Sub

    Private WithEvents wpdInsertTimer As System.Timers.Timer
    ''' <summary>
    ''' Enters or leaves the transfer wait state. With a PID of 1 or more it also starts a
    ''' processTracer on that process and a one-second timer that drives tWpdInsert. Ending the wait
    ''' stops the tracer and the timer only if a tracer exists.
    ''' </summary>
    Private Sub wpdCopyWait(ByVal filename As String, ByVal DoEndWait As Boolean, ByVal PID As Integer)
        filename = filename.Replace("""", "")
        'Show or Hide UI controls based on DoEndWait
        If DoEndWait Then
            EndWait(Nothing)
            If Not ptrace Is Nothing Then
                ptrace.Endtrace()
                wpdInsertTimer.Stop()
                wpdInsertTimer.Close()
            End If
        Else
            Dim Msg As String = String.Format("Do not disconnect!!! Sending {0} to {1}", _
                          Path.GetFileName(filename), "device")
            StartWait(Msg)
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), New Object() {"T"})
            If PID >= 1 Then
                ptrace = New processTracer(PID, New FileInfo(filename).Length)
                wpdInsertTimer = New System.Timers.Timer(1000)
                ' With SynchronizingObject set to the form, Elapsed runs on the UI thread, so
                ' tWpdInsert can update controls directly.
                wpdInsertTimer.SynchronizingObject = Me 'set Timer Events to UI Thread
                wpdInsertTimer.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates progress from the tracer each second. Updates are skipped until a positive rate is
    ''' measured and once 100% is reached. Remaining time uses the same formula as MscCopyUpdate,
    ''' with the tracer's file size and rate.
    ''' </summary>
    Private Sub tWpdInsert(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles wpdInsertTimer.Elapsed
        Dim ipt As processTracer = ptrace
        If ipt.writeRate <= 0 Or ipt.PctRead >= 100 Then Exit Sub
        PGB1.Value = ipt.PctRead
        lblProgramData.Text = String.Format("   Transferring: {0}% to device @ {1} KB/s", ipt.PctRead, Round(CDec(ipt.writeRate), 3))
        lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds(Round((ipt.fileSize / (ipt.writeRate * 1000)) - ipt.ElapsedSeconds, 0)).ToString
    End Sub

    Private Sub tsBtnDownloadURI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim urlist As New UrlList
        ' The URL dialog opens at the mouse cursor. Its Add button handler is attached only while
        ' the dialog is shown and removed afterwards.
        urlist.Location = New Point(Control.MousePosition.X, Control.MousePosition.Y)
        AddHandler urlist.btnAdd2Grid.Click, AddressOf btnAdd2Grid_Clicked
        urlist.ShowDialog(Me)
        RemoveHandler urlist.btnAdd2Grid.Click, AddressOf btnAdd2Grid_Clicked
    End Sub

    Private Sub btnAdd2Grid_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' sender.parent is late-bound. The dialog keeps its URL items in its Tag as a List(Of
        ' String()); while Tag is Nothing, nothing is added to the grid.
        Dim pForm As Form = sender.parent
        If pForm.Tag Is Nothing Then Exit Sub
        DG_AddUrlItem(CType(pForm.Tag, List(Of String())))
    End Sub

#Region "WPD Settings"

    ''' <summary>
    ''' Checking the box enables both transfer modes and applies the mass-storage layout through
    ''' rb_CheckedChanged. Unchecking disables every control on the devices page except this box.
    ''' </summary>
    Private Sub chkSendToWpd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkSendToWpd.Checked Then
            rbMtp.Enabled = True
            rbMsc.Enabled = True
            rb_CheckedChanged(rbMsc, Nothing)
        Else
            For Each ctrl As Control In tpDevices.Controls
                If Not ctrl.Equals(chkSendToWpd) Then ctrl.Enabled = False
            Next
        End If
    End Sub

    Private Sub rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' MTP mode enables device and folder selection and disables the path controls.
        ' btnDeviceInfo is enabled only when cmbDeviceList_SelectionChangeCommitted sees a
        ' selected device.
        If Not rbMsc.Checked Then
            txtMscPath.Enabled = False
            btnMscPath.Enabled = False
            cmbDevDir.Enabled = True
            cmbDeviceList.Enabled = True
            lblSendTo.Enabled = True
            btnMtpSetup.Enabled = True
            btnNewMtpFolder.Enabled = True
            btnSaveWpdSettings.Enabled = True
            cmbDeviceList.Focus()
        ElseIf rbMsc.Checked Then
            txtMscPath.Enabled = True
            btnMscPath.Enabled = True
            cmbDevDir.Enabled = False
            cmbDeviceList.Enabled = False
            btnDeviceInfo.Enabled = False
            lblSendTo.Enabled = False
            btnMtpSetup.Enabled = False
            btnNewMtpFolder.Enabled = False
            btnSaveWpdSettings.Enabled = True
            btnMscPath.Focus()
        End If
    End Sub

    Private Sub btnMtpSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The folder list is cleared because any folders listed belong to the previously selected
        ' device.
        cmbDevDir.Items.Clear()
        wpdDevices.FillDevComboBox(cmbDeviceList)
    End Sub

    Private Sub cmbDeviceList_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmbDevDir.Items.Clear()
        ' The folder list was just cleared, so choosing no device leaves it empty and disables the
        ' info button.
        If Not DeviceSelected Then
            btnDeviceInfo.Enabled = False
            Exit Sub
        End If
        btnDeviceInfo.Enabled = True
        UpdateDirList()
        cmbDevDir.Focus()
    End Sub

    Private Sub UpdateDirList()
        'add dirs to comboBox
        cmbDevDir.Items.AddRange(wpdDevices.GetDirListing(DevID))
    End Sub

    Private Sub btnNewWpdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DeviceSelected Then
            CreateNewFolderDialog()
        Else
            ' With no device selected, CtrlValueOk is called only for its message and focus; its
            ' return value is ignored.
            CtrlValueOk(cmbDeviceList)
        End If
    End Sub

    ''' <summary>
    ''' Checks the device list, the device folder or the mass-storage path, whichever control is
    ''' passed. On failure it shows a message, focuses the control that fixes the problem, switches
    ''' to the devices tab and returns False. Any other control returns True.
    ''' </summary>
    Private Function CtrlValueOk(ByVal ctl As Control) As Boolean
        Dim Msg As String = ""
        Dim Caption As String = ""
        Dim oCntrl As Control = Nothing

        'check Device Items selected
        If ctl.Equals(cmbDeviceList) Then
            Dim devName As String
            ' The checks run in this order: no item selected means the device was not found; an
            ' unselected device, or the "<Select Device>" item, asks the user to pick one; an
            ' empty name means not found.
            If cmbDeviceList.SelectedItem Is Nothing Then GoTo nDev
            If Not DeviceSelected Then GoTo sDev
            devName = cmbDeviceList.SelectedItem.ToString
            Select Case devName
                Case "<Select Device>"
                    GoTo sDev
                Case ""
                    'No Device
                    GoTo nDev
            End Select
            Return True
sDev:       Msg = "Select device from list."
            Caption = "Select Device"
            oCntrl = cmbDeviceList
            GoTo EndIt
' In the message, {1} and {2} are the setup button's text and the send-to-device box's text, and
' {0} is a line break.
nDev:       Msg = String.Format("Device was not found.  " & _
                                "Update device list by clicking the '{1}' button.{0}" & _
                                "Or disable device mode by unchecking the '{2}' option.", vbCrLf, _
                                btnMtpSetup.Text, chkSendToWpd.Text)
            Caption = "Device not found!"
            oCntrl = btnMtpSetup
            GoTo EndIt
        ElseIf ctl.Equals(cmbDevDir) Then
            'check Device Directory item selected
            Dim selectedDir As String
            If cmbDevDir.SelectedItem Is Nothing Then GoTo nDir
            selectedDir = cmbDevDir.SelectedItem.ToString
            Select Case selectedDir
                Case ""
                    GoTo nDir
            End Select
            Return True
nDir:       Msg = String.Format("Valid destination folder was not selected.")
            Caption = "Select Folder"
            oCntrl = cmbDevDir
            GoTo EndIt
        ElseIf ctl.Equals(txtMscPath) Then
            Dim devPath As String = txtMscPath.Text
            Caption = "Device Path"
            ' Any path that exists passes. An empty path and a missing folder each get their own
            ' message, and focus goes to the browse button.
            If devPath = "" Then
                Msg = String.Format("Valid device path was not found")
            ElseIf Not Directory.Exists(devPath) Then
                Msg = String.Format("Path '{0}' does not exists", devPath)
            ElseIf Directory.Exists(devPath) Then
                Return True
            End If
            oCntrl = btnMscPath
            GoTo EndIt
        End If
        Return True
EndIt:
        MessageBox.Show(Msg, Caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        oCntrl.Focus()
        tabCtrlSettings.SelectTab(tpDevices)
        Return False

    End Function

#Region "Create New Folder InputBox Form"

    ''' <summary>
    ''' Shows the new-folder input box centred over the settings group. Its key filter, validation
    ''' and OK handlers are attached only while the dialog is open.
    ''' </summary>
    Private Sub CreateNewFolderDialog()
        Dim iBox As New InputBox
        Dim NewDevDir As TextBox = iBox.txtNewWpdFolder
        AddHandler NewDevDir.KeyPress, AddressOf supressKeys
        AddHandler NewDevDir.Validating, AddressOf txtNewWpdFolder_validating
        AddHandler iBox.cmdOk.Click, AddressOf OkClicked
        With iBox
            .StartPosition = FormStartPosition.Manual
            Dim bounds() As Rectangle = {.Bounds, grpSetting.Bounds}
            ' GetCenter and GetMiddle take the box's bounds and grpSetting's bounds; the point
            ' they give is converted to screen coordinates with PointToScreen.
            .Location = PointToScreen(New Point(GetCenter(bounds), GetMiddle(bounds)))
            .ShowIcon = False
            .ShowInTaskbar = False
            .Controls.Add(NewDevDir)
            .ShowDialog(Me)
        End With
        RemoveHandler NewDevDir.KeyPress, AddressOf supressKeys
        RemoveHandler NewDevDir.Validating, AddressOf txtNewWpdFolder_validating
        RemoveHandler iBox.cmdOk.Click, AddressOf OkClicked
    End Sub

    Private Sub OkClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        Dim frm As Form = CType(btn.Parent, Form)
        ' The folder is made only on OK, with the name that passed validation. A box closed with
        ' its X makes nothing.
        Dim FolderName As String = CType(frm, InputBox).txtNewWpdFolder.Text
        ' The item added is whatever makeWpdDir returns for the device. The following selection
        ' lands on it only when that item equals the typed name.
        cmbDevDir.Items.Add(wpdDevices.makeWpdDir(DevID, FolderName))
        cmbDevDir.SelectedItem = FolderName
        frm.Close()
    End Sub

#End Region

#End Region

#Region "Help"

#End Region

End Class

End Namespace
