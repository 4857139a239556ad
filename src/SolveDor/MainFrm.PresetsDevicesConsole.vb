' Handles the main form's presets, portable-device transfers and external-process console.
' Read_XML_Settings pushes a preset's stored values into the Audio, Video, processing and device
' controls. PresetSave_Click checks the device settings with CtrlValueOk, then writes the controls
' back through Presets. A device transfer runs either as a chunked file copy to a mounted path
' (WpdMscMove) or as a run of WMDMCMD.exe (WpdMtpMove). Both bracket the work with wpdCopyWait,
' first with DoEndWait False and then True. Progress comes from MscCopyUpdate for the copy, or
' from wpdInsertTimer polling the shared ptrace tracer for the process.
#Region " Imports "

Imports System.IO
Imports System.Threading
Imports System.Management
Imports System.Xml
Imports Encode_It.Data
Imports Encode_It.CdSubs

#End Region

Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region " Private Methods "

    ''' <summary>
    ''' Each child of the preset node is a group whose name picks the control collection to fill. A
    ''' group named anything other than Audio, Video, Settings or WPD leaves tabSettings Nothing, so
    ''' a preset must hold only those four. Inside a group, each node names a direct child control
    ''' and holds its value as text. "ControlOff" disables the control. "ControlOn" enables a check
    ''' box or radio button without changing its state. Any other value is shown, or for check boxes
    ''' and radio buttons parsed with CBool, so it must read "True" or "False".
    ''' </summary>
    Private Sub Read_XML_Settings(ByVal PresetName As String)
        Dim PresetData As New XmlDocument
        PresetData.LoadXml(Presets.GetPresetXml(PresetName))
        ' FindNamedNode picks, from every Preset element, the one matching PresetName, and its
        ' child nodes are the groups.
        Dim PresetNodes As XmlNodeList = Presets.FindNamedNode(PresetData.SelectNodes("//Preset"), PresetName).ChildNodes

        Dim tabSettings As Control.ControlCollection
        For Each GroupNode As XmlNode In PresetNodes
            ' Reset on each group so a collection from an earlier group is never reused.
            tabSettings = Nothing
            If GroupNode.Name = "Audio" Then
                tabSettings = tpAudio.Controls
            ElseIf GroupNode.Name = "Video" Then
                tabSettings = tpVideoA.Controls
            ElseIf GroupNode.Name = "Settings" Then
                tabSettings = grpProcessing.Controls
            ElseIf GroupNode.Name = "WPD" Then
                tabSettings = tpDevices.Controls
            End If

            For Each n As XmlNode In GroupNode.ChildNodes
                ' Every setting node needs a "name" attribute. A name with no matching direct
                ' child gives Nothing, which matches no TypeOf branch and is skipped.
                Dim CtrlName As String = n.Attributes.GetNamedItem("name").Value
                Dim CtrlValue As String = n.InnerText
                Dim ctrl As Control = tabSettings(CtrlName)
                If TypeOf ctrl Is ComboBox Then
                    Dim cmb As ComboBox = CType(ctrl, ComboBox)
                    If CtrlValue = "ControlOff" Then
                        cmb.Enabled = False
                    Else
                        cmb.Enabled = True
                        ' A stored value that is not in the list cannot be selected.
                        ' The value is then added as a new item so the preset still shows it.
                        cmb.SelectedItem = CtrlValue
                        If Not cmb.Items.Contains(CtrlValue) Then
                            cmb.Items.Add(CtrlValue)
                            cmb.SelectedItem = CtrlValue      'set again after item added
                        End If
                    End If
                ElseIf TypeOf ctrl Is TextBox Then
                    Dim txt As TextBox = CType(ctrl, TextBox)
                    If CtrlValue = "ControlOff" Then
                        txt.Enabled = False
                    Else
                        txt.Enabled = True
                        txt.Text = CtrlValue
                    End If
                ElseIf TypeOf ctrl Is CheckBox Then
                    Dim chk As CheckBox = CType(ctrl, CheckBox)
                    If CtrlValue = "ControlOff" Then
                        ' Turning off the send-to-device box disables the whole devices tab, the
                        ' box included, so the user cannot turn device mode on for this preset.
                        If chk.Equals(chkSendToWpd) Then
                            For Each c As Control In tpDevices.Controls
                                c.Enabled = False
                            Next
                        Else
                            chk.Enabled = False
                        End If
                    ElseIf CtrlValue = "ControlOn" Then
                        chk.Enabled = True
                    Else
                        chk.Enabled = True
                        chk.Checked = CBool(CtrlValue)
                        ' An unchecked device box greys out the rest of the tab but stays usable
                        ' itself. This is done here as well because CheckedChanged does not fire
                        ' when the box was already unchecked.
                        If chk.Equals(chkSendToWpd) Then
                            If Not chk.Checked Then
                                For Each c As Control In tpDevices.Controls
                                    If Not c.Equals(chkSendToWpd) Then c.Enabled = False
                                Next
                            End If
                        End If
                    End If
                ElseIf TypeOf ctrl Is RadioButton Then
                    Dim rb As RadioButton = CType(ctrl, RadioButton)
                    If CtrlValue = "ControlOff" Then
                        rb.Enabled = False
                    ElseIf CtrlValue = "ControlOn" Then
                        rb.Enabled = True
                    Else
                        rb.Enabled = True
                        rb.Checked = CBool(CtrlValue)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Pressing Delete on the preset list deletes the active preset, unless its name is in
    ''' MyConst.alStaticRW.
    ''' </summary>
    Private Sub cmbPresets_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbPresets.KeyDown
        Dim PresetName As String = ActivePreset
        If Methods.IsInArrayLst(PresetName, MyConst.alStaticRW) Then Exit Sub
        If e.KeyCode = Keys.Delete Then DelActivePreset()
    End Sub

    Private Sub DelActivePreset()
        ' The active preset index is read as a plain number. For example, deleting entry 3 first
        ' selects entry 2, then removes item 3.
        Dim idx As Integer = CInt(ActivePresetIndex)
        Dim PresetName As String = ActivePreset
        Dim dr As DialogResult = MessageBox.Show(String.Format("Delete Preset '{0}'", PresetName), "Delete Preset", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If dr = Windows.Forms.DialogResult.No Then Exit Sub
        ' Selection moves to the entry before the deleted one. Enum.Parse accepts the numeric
        ' string, so idx - 1 becomes the frameJobType value with that number. It moves first:
        ' Mono clears the selection of a removed selected entry, and the preset handler cannot
        ' read an empty selection.
        ActivePresetIndex = CType([Enum].Parse(GetType(Methods.frameJobType), CStr(idx - 1), True), Methods.frameJobType)
        ' Removes the entry from the drop-down, then from the user preset list, using the value
        ' PresetDeleter returns.
        cmbPresets.Items.RemoveAt(idx)
        MyConst.alUserRW.Remove(Presets.PresetDeleter(PresetName))
    End Sub

    ''' <summary>
    ''' The context-menu delete keeps the same rule as the Delete key: presets listed in alStaticRW
    ''' are never removed.
    ''' </summary>
    Private Sub DeleteItem_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsMnuPresetDelete.Click
        Dim PresetName As String = ActivePreset
        If Methods.IsInArrayLst(PresetName, MyConst.alStaticRW) Then Exit Sub
        DelActivePreset()
    End Sub

#Region " WPD Procedures "

    ''' <summary>
    ''' Copies SrcFileName to DestFileName in 800000-byte blocks, overwriting any existing
    ''' destination. Progress is reported to the form through Invoke after each block. For a
    ''' 2,000,000-byte file the blocks bring the total to 800000, 1600000 and 2000000 bytes, shown
    ''' as 40%, 80% and 100%. A zero-length file passes the loop once with an empty block and
    ''' reports 100%.
    ''' </summary>
    Private Sub WpdMscMove(ByVal SrcFileName As String, ByVal DestFileName As String)
        Dim CurrentPctRead As Integer
        Dim BytesWritten As Long

        Dim wr As IO.BinaryWriter = New BinaryWriter(IO.File.Create(DestFileName))
        Dim rd As IO.BinaryReader = Nothing
        Try
            rd = New BinaryReader(IO.File.OpenRead(SrcFileName))
            Dim fileSize As Long = rd.BaseStream.Length
            Dim sw As Stopwatch = Stopwatch.StartNew
            ' PID -1 makes wpdCopyWait start the wait display without a process tracer or timer,
            ' so MscCopyUpdate is the only progress source for this copy.
            Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {SrcFileName, False, -1})
            Do
                ' The stop flag is checked before each block. On cancel, the partial destination
                ' is deleted and ProcessStoppedByUserException is thrown to the caller.
                If processStoppedByUser Then
                    sw.Stop()
                    rd.Close()
                    wr.Close()
                    IO.File.Delete(DestFileName)
                    Throw New ProcessStoppedByUserException("Transfer canceled by user!")
                End If
                ' ReadBytes returns fewer bytes at the end of the source, so the writer's stream
                ' length is the running total that ends the loop.
                wr.Write(rd.ReadBytes(800000))

                'calc info
                BytesWritten = wr.BaseStream.Length
                ' Bytes per millisecond equals thousands of bytes per second, the unit the label
                ' shows as KB/s. For example, 1,600,000 bytes after 2000 ms gives 800.
                Dim writeRate As Double = BytesWritten / sw.ElapsedMilliseconds
                If fileSize > 0 Then
                    CurrentPctRead = CInt(BytesWritten / fileSize * 100) 'calc this percentage  
                Else
                    CurrentPctRead = 100
                End If

                'update info
                Invoke(New MscCopyUpdate_Invoker(AddressOf MscCopyUpdate), New Object() {CurrentPctRead, BytesWritten, writeRate, sw.Elapsed.TotalSeconds, fileSize})
            Loop While BytesWritten < fileSize

            Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {SrcFileName, True, -1})
            sw.Stop()
        Finally
            If rd IsNot Nothing Then rd.Close()
            wr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the form's thread through Invoke. The time left is the estimated total time minus
    ''' the time elapsed. For example, 10,000,000 bytes at 800 bytes/ms is 12.5 s in all; with 2.2 s
    ''' gone, 10.3 rounds to 10, shown as 00:00:10. Invoke passes exceptions back to the copying
    ''' thread, so the empty Catch keeps a failed display update from stopping the copy.
    ''' </summary>
    Private Sub MscCopyUpdate(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Double, ByVal span As Double, ByVal SrcFileLength As Long)
        Try
            PGB1.Value = pctWritten
            lblProgramData.Text = String.Format("   Transferring: {0}% to device @ {1} KB/s", pctWritten, Math.Round(writeRate, 3))
            lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds((Math.Round(SrcFileLength / (writeRate * 1000) - span, 0))).ToString
        Catch ex As Exception
        End Try
    End Sub

    Private Sub WpdMtpMove(ByVal filename As String, ByVal DeviceID As Integer, ByVal DestDir As String)
        Dim p As Process = ProcessGenie(Methods.EnginesDir("WMDMCMD.exe"))
        Dim WaitStarted As Boolean = False
        Try
            p.StartInfo.Arguments = String.Format("copy /O /I {0} ""{1}\{2}""", filename, DeviceID, DestDir)
            p.Start()

            processesRunning.Add(p.Id)

            ' Set before the wait is shown, so the Catch ends the wait display only when it may
            ' have been started.
            WaitStarted = True
            Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {filename, False, p.Id})

            p.WaitForExit()

            ' An empty string is passed instead of Nothing because wpdCopyWait calls Replace on
            ' the file name even when ending the wait.
            Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {"", True, 0})
        Catch ex As Exception
            Methods.ErrorLogger(ex, p.StartInfo.Arguments)
            If WaitStarted Then Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), New Object() {"", True, 0})
            ' The exception is logged with the command arguments, then rethrown so the caller
            ' still sees the failure.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Because it is declared WithEvents, the Handles clause on tWpdInsert binds again to each new
    ''' timer assigned in wpdCopyWait.
    ''' </summary>
    Private WithEvents wpdInsertTimer As System.Timers.Timer

    ''' <summary>
    ''' With DoEndWait False, starts the wait display and sets the status to "T". For a PID of 1 or
    ''' more, it also creates ptrace for that process and the source file's length, and starts a
    ''' one-second timer that raises its ticks on this form's thread. With DoEndWait True, ends the
    ''' wait and, when ptrace exists, ends the trace and stops and closes the timer.
    ''' </summary>
    Private Sub wpdCopyWait(ByVal filename As String, ByVal DoEndWait As Boolean, ByVal PID As Integer)
        ' Quotes are removed so Path.GetFileName and FileInfo receive a bare path.
        filename = filename.Replace(ControlChars.Quote, "")
        If DoEndWait Then
            EndWait()
            If Not ptrace Is Nothing Then
                ptrace.EndTrace()
                wpdInsertTimer.Stop()
                wpdInsertTimer.Close()
            End If
        Else
            StartWait(String.Format("Do not disconnect!!! Sending {0} to {1}", Path.GetFileName(filename), "device"))
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), New Object() {"T"})
            If PID >= 1 Then
                ptrace = New processTracer(PID, New FileInfo(filename).Length)
                wpdInsertTimer = New System.Timers.Timer(1000)
                wpdInsertTimer.SynchronizingObject = Me
                wpdInsertTimer.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each tick copies the tracer's progress into the same controls MscCopyUpdate uses, with the
    ''' same time-left formula. Ticks are skipped until the tracer reports a positive rate, and
    ''' again once it reaches 100%.
    ''' </summary>
    Private Sub tWpdInsert(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles wpdInsertTimer.Elapsed
        With ptrace
            If .writeRate <= 0 Or .PctRead >= 100 Then Exit Sub
            Console.WriteLine(.PctRead)
            PGB1.Value = .PctRead
            lblProgramData.Text = String.Format("   Transferring: {0}% to device @ {1} KB/s", .PctRead, Math.Round(.writeRate, 3))
            lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds((Math.Round(.fileSize / (.writeRate * 1000) - .ElapsedSeconds, 0))).ToString
        End With
    End Sub

#Region " WPD Controls "

    ''' <summary>
    ''' Opens the URL list at the mouse position. The Add button's handler is attached only while
    ''' the dialog is open. When the dialog returns OK, its Tag holds the rows as a List(Of
    ''' String()) for DG_AddUrlItem.
    ''' </summary>
    Private Sub tsBtnDownloadURI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnDownloadURI.Click
        Dim u As New UrlList
        u.Location = MousePosition
        AddHandler u.btnAdd2Grid.Click, AddressOf btnAdd2Grid_Clicked
        If u.ShowDialog(Me) = DialogResult.OK Then DG_AddUrlItem(CType(u.Tag, List(Of String())))
        RemoveHandler u.btnAdd2Grid.Click, AddressOf btnAdd2Grid_Clicked
    End Sub

    Private Sub btnAdd2Grid_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' The button must sit directly on the form whose Tag holds the rows to add. Nothing is
        ' added when Tag is Nothing. The dialog closes first: the rows take the tabs' settings, and
        ' under Mono the main window's controls read as disabled while a modal dialog is open.
        Dim frm As Form = CType(CType(sender, Button).Parent, Form)
        If frm.Tag IsNot Nothing Then
            frm.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Unchecking disables every other device control. Checking enables both mode buttons, then
    ''' runs rb_CheckedChanged directly, because rbMsc's own CheckedChanged does not fire when its
    ''' state has not changed.
    ''' </summary>
    Private Sub chkSendToWpd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSendToWpd.CheckedChanged

        Select Case chkSendToWpd.Checked
            Case False
                For Each c As Control In tpDevices.Controls
                    If Not c.Equals(chkSendToWpd) Then c.Enabled = False
                Next
            Case True
                rbMtp.Enabled = True
                rbMsc.Enabled = True
                rb_CheckedChanged(rbMsc, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Bound only to rbMsc. Its state alone decides between the path controls (MSC) and the device
    ''' and folder controls (MTP). btnDeviceInfo is disabled in MSC mode but not enabled in MTP
    ''' mode; only a committed device selection enables it.
    ''' </summary>
    Private Sub rb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMsc.CheckedChanged

        Select Case rbMsc.Checked
            Case False
                txtMscPath.Enabled = False
                btnMscPath.Enabled = False
                cmbDevDir.Enabled = True
                cmbDeviceList.Enabled = True
                lblSendTo.Enabled = True
                btnMtpSetup.Enabled = True
                btnNewMtpFolder.Enabled = True
                btnSaveWpdSettings.Enabled = True
                cmbDeviceList.Focus()
            Case True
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
        End Select
    End Sub

    Private Sub btnMtpSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMtpSetup.Click
        ' The folder list belongs to the previously chosen device.
        cmbDevDir.Items.Clear()      'clear dirs when refresh devices
        wpdDevices.FillDevComboBox(cmbDeviceList)
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user's choice, not on a selection set in code. The
    ''' folder list is cleared and refilled only when DeviceSelected holds.
    ''' </summary>
    Private Sub cmbDeviceList_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDeviceList.SelectionChangeCommitted
        cmbDevDir.Items.Clear()
        If DeviceSelected Then
            btnDeviceInfo.Enabled = True
            UpdateDirList()
            cmbDevDir.Focus()
        Else
            btnDeviceInfo.Enabled = False
        End If
    End Sub

    Private Sub UpdateDirList()
        cmbDevDir.Items.AddRange(wpdDevices.GetDirListing(DevID))
    End Sub

    Private Sub btnNewWpdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewMtpFolder.Click
        If DeviceSelected Then
            ' Without a device, CtrlValueOk only shows the select-device message and moves focus;
            ' its result is not needed here.
            CreateNewFolderDialog()
        Else : CtrlValueOk(cmbDeviceList)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the given control holds a usable value. Otherwise it shows a message,
    ''' focuses the control to fix, switches to the devices tab and returns False. Device list: no
    ''' selection gives "not found"; an unusable device or "&lt;Select Device&gt;" gives "select
    ''' device"; an empty name falls through to "not found". Folder list: no selection or empty text
    ''' fails. MSC path: empty or not an existing directory fails. Any other control returns True.
    ''' </summary>
    Private Function CtrlValueOk(ByVal control As Control) As Boolean
        Dim Msg As String = ""
        Dim MsgBoxTitle As String = ""
        Dim ErrCtrl As Control = Nothing

        If control.Equals(cmbDeviceList) Then
            Dim DeviceName As String
            If cmbDeviceList.SelectedItem IsNot Nothing Then
                If Not DeviceSelected Then GoTo SelectDevice
                DeviceName = cmbDeviceList.SelectedItem.ToString
                If DeviceName = "<Select Device>" Then GoTo SelectDevice
                If DeviceName <> "" Then GoTo ExitTrue
            End If
            ' {0} is a line break; {1} and {2} are the captions of the refresh button and the
            ' send-to-device box.
            Msg = String.Format("Device was not found.  Update device list by clicking the '{1}' button.{0}" & _
                    "Or disable device mode by un-checking the '{2}' option.", vbCrLf, btnMtpSetup.Text, chkSendToWpd.Text)
            MsgBoxTitle = "Device not found!"
            ErrCtrl = btnMtpSetup
            GoTo ShowMsg
SelectDevice:
            Msg = "Select device from list."
            MsgBoxTitle = "Select Device"
            ErrCtrl = cmbDeviceList
            GoTo ShowMsg
        ElseIf control.Equals(cmbDevDir) Then
            Dim DeviceFolder As String = ""
            If cmbDevDir.SelectedItem IsNot Nothing Then DeviceFolder = cmbDevDir.SelectedItem.ToString
            Select Case DeviceFolder
                Case ""
                    Msg = String.Format("Valid destination folder was not selected.")
                    MsgBoxTitle = "Select Folder"
                    ErrCtrl = cmbDevDir
                    GoTo ShowMsg
            End Select
        ElseIf control.Equals(txtMscPath) Then
            Dim PortableDevice As String = txtMscPath.Text
            MsgBoxTitle = "Device Path"
            If PortableDevice = "" Then
                Msg = String.Format("Valid device path was not found")
            ElseIf Not Directory.Exists(PortableDevice) Then
                Msg = String.Format("Path '{0}' does not exists", PortableDevice)
            ElseIf Directory.Exists(PortableDevice) Then
                GoTo ExitTrue
            End If
            ErrCtrl = btnMscPath
            GoTo ShowMsg
        End If

' Also reached by a folder list with a selection, since its Select has no other case.
ExitTrue:
        Return True

ShowMsg:
        MessageBox.Show(Msg, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ErrCtrl.Focus()
        tabCtrlSettings.SelectTab(tpDevices)

        Return False
    End Function

    ''' <summary>
    ''' Shows a modal box for a new device folder name. Key presses are filtered by
    ''' Methods.SupressKeys. Validation rejects empty or duplicate names. OkClicked creates the
    ''' folder. The position comes from GetCenter and GetMiddle applied to the box's and
    ''' grpSetting's bounds, then converted to screen coordinates. All three handlers are removed
    ''' once the box closes.
    ''' </summary>
    Private Sub CreateNewFolderDialog()
        Dim i As New MyInputBox
        Dim t As TextBox = i.txtNewWpdFolder
        AddHandler t.KeyPress, AddressOf Methods.SupressKeys
        AddHandler t.Validating, AddressOf txtNewWpdFolder_validating  'validating/

        AddHandler i.cmdOk.Click, AddressOf OkClicked
        With i
            .StartPosition = FormStartPosition.Manual
            Dim bounds() As Rectangle = {.Bounds, grpSetting.Bounds}
            .Location = PointToScreen(New Point(Methods.GetCenter(bounds), Methods.GetMiddle(bounds)))
            .ShowIcon = False
            .ShowInTaskbar = False
            .Controls.Add(t)
            .ShowDialog(Me)
        End With

        'memory maintenance code
        RemoveHandler t.KeyPress, AddressOf Methods.SupressKeys
        RemoveHandler t.Validating, AddressOf txtNewWpdFolder_validating
        RemoveHandler i.cmdOk.Click, AddressOf OkClicked
    End Sub

    Private Sub OkClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim ok As Button = CType(sender, Button)
        Dim InputBox As Form = CType(ok.Parent, Form)
        ' The folder is made only on OK, with the name that passed validation. A box closed with
        ' its X makes nothing.
        Dim FolderName As String = CType(InputBox, MyInputBox).txtNewWpdFolder.Text
        ' The list gets whatever makeWpdDir returns, while the selection uses the typed name.
        cmbDevDir.Items.Add(wpdDevices.makeWpdDir(DevID, FolderName))
        cmbDevDir.SelectedItem = FolderName
        InputBox.Close()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the text box, for example toward OK. Setting Cancel keeps the focus
    ''' in the box, so OK's Click, and with it folder creation, does not happen for an empty or
    ''' already listed name.
    ''' </summary>
    Private Sub txtNewWpdFolder_validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim t As TextBox = CType(sender, TextBox)
        Dim FolderName As String = t.Text
        Select Case FolderName
            Case ""
                MessageBox.Show("Please enter a valid folder name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                t.SelectAll()
                e.Cancel = True
            Case Else
                If Not Methods.IsInArrayLst(FolderName, New ArrayList(cmbDevDir.Items)) Then
                    e.Cancel = False
                Else
                    MessageBox.Show(String.Format("Folder '{0}' already exists!", FolderName), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    t.SelectAll()
                    e.Cancel = True
                End If
        End Select
    End Sub

    Private Sub btnDeviceInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeviceInfo.Click
        wpdDevices.ShowDeviceInfo(DevID)
    End Sub

    Private Sub btnMscPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMscPath.Click
        wpdDevices.FillMscSearchPath(txtMscPath)
    End Sub

    ''' <summary>
    ''' Keeps the browse label in step with the path box and shows a disabled box in the form's
    ''' color.
    ''' </summary>
    Private Sub txtMscPath_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMscPath.EnabledChanged
        Dim t As TextBox = CType(sender, TextBox)
        lblBrowser.Enabled = t.Enabled
        Select Case t.Enabled
            Case True
                t.BackColor = SystemColors.Window
            Case False
                t.BackColor = Me.BackColor
        End Select
    End Sub

#Region " Preset Save Click Event "

    ''' <summary>
    ''' Bound to both the device-tab save button and the preset menu. In device mode, MTP needs a
    ''' device and a folder, and MSC needs an existing path. OrElse stops at the first failure, so
    ''' only one message appears. After confirmation, ToolTipText and cmbPresets are taken out of
    ''' their tabs while UpdatePresetNode reads those containers, then put back.
    ''' </summary>
    Private Sub PresetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveWpdSettings.Click, tsMnuPresetSave.Click

        If chkSendToWpd.Checked Then
            Select Case True
                Case Not rbMsc.Checked
                    If Not CtrlValueOk(cmbDeviceList) OrElse _
                       Not CtrlValueOk(cmbDevDir) Then Exit Sub
                Case rbMsc.Checked
                    If Not CtrlValueOk(txtMscPath) Then Exit Sub
                Case Else
                    Exit Sub
            End Select
        End If

        Dim PresetName As String = ActivePreset
        If SaveSettings(PresetName) Then
            tpAudio.Controls.Remove(ToolTipText)
            tpVideoA.Controls.Remove(cmbPresets)
            Presets.ReplacePreset(PresetName, _
                                  Presets.UpdatePresetNode(PresetName, tpAudio, tpVideoA, grpProcessing, _
                                                 New Control() {rbMsc, rbMtp, txtMscPath, cmbDeviceList, cmbDevDir, chkSendToWpd}, False, Nothing))
            tpAudio.Controls.Add(ToolTipText)
            tpVideoA.Controls.Add(cmbPresets)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for Yes in the confirmation box.
    ''' </summary>
    Private Function SaveSettings(ByVal PresetName As String) As Boolean

        Dim Msg As String = String.Format("Are you sure you want to save settings to '{0}'?", PresetName)
        Dim rtnResult As Boolean = False
        Dim m As DialogResult = MessageBox.Show(Msg, String.Format("Save Preset '{0}'", PresetName), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Select Case m
            Case Windows.Forms.DialogResult.Yes
                rtnResult = True
            Case Windows.Forms.DialogResult.No
                rtnResult = False
        End Select

        Return rtnResult
    End Function

#End Region

#End Region

#End Region

    Private Sub cmbPresets_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbPresets.MouseDown
        cmbPresets.Focus()      'added because when the combobox has been dropped down and item is selected, when form is reloaded after save, nothing belowed in combobox is selected
    End Sub

    ''' <summary>
    ''' After a custom width or height is accepted, the resolution list shows the matching entry
    ''' when ResolutionToString(False) is one of its items, and "Custom Resolution" otherwise.
    ''' </summary>
    Private Sub txtCustWidth_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtCustWidth.Validated, txtCustHeight.Validated
        If Not cmbResolution.Items.Contains(ResolutionToString(False)) Then
            cmbResolution.SelectedItem = "Custom Resolution"
        Else : cmbResolution.SelectedItem = ResolutionToString(False)
        End If
    End Sub

    Private Sub tsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDelete.Click
        ' Everything in the user-defined temporary directory is deleted, and only after a Yes.
        Dim d As String = Methods.GetTempDirectory(Methods.TempDirType.UserDefined, False)
        Dim Msg As String = String.Format("Delete all files in '{0}'", d)
        Dim m As DialogResult = MessageBox.Show(Msg, "Clear Temporary Directory", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If m = Windows.Forms.DialogResult.Yes Then
            Methods.ClearDirectory(d)
        End If
    End Sub

    ''' <summary>
    ''' Widens the drop-down to the widest item text measured in the combo's font, never narrower
    ''' than the combo itself. For example, a 200-pixel combo with an item measuring 340 pixels
    ''' drops down 340 wide. With no items, the drop-down matches the combo.
    ''' </summary>
    Private Sub cmbSrcPath_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSrcPath.DropDown, cmbOutputPath.DropDown
        If Not TypeOf sender Is ComboBox Then Exit Sub
        Dim TextWidth As Integer
        Dim cmb As ComboBox = CType(sender, ComboBox)
        Dim MaxWidth As Integer
        Select Case cmb.Items.Count
            Case 1
                Using g As Graphics = cmb.CreateGraphics
                    TextWidth = CInt(g.MeasureString(cmb.Items(0).ToString, cmb.Font).Width)
                End Using
                If TextWidth > cmb.Width Then
                    cmb.DropDownWidth = TextWidth
                Else
                    cmb.DropDownWidth = cmb.Width
                End If
            Case Is >= 2
                MaxWidth = cmb.Width
                Using g As Graphics = cmb.CreateGraphics
                    For i As Integer = 0 To cmb.Items.Count - 1
                        TextWidth = CInt(g.MeasureString(cmb.Items(i).ToString, cmb.Font).Width)
                        If TextWidth > MaxWidth Then MaxWidth = TextWidth
                    Next
                End Using
                cmb.DropDownWidth = MaxWidth
            Case Else
                cmb.DropDownWidth = cmb.Width
        End Select
    End Sub


#Region " Console Procedures "

    Private Sub ConsoleSetup()
        ' The console is created when missing or closed, owned by this form and placed at its top-left corner.
        If IsNothing(frmConsole) OrElse frmConsole.IsDisposed Then
            frmConsole = New ProcessConsole
            ' An owned form stays above this form and minimizes with it.
            frmConsole.Owner = Me
            With frmConsole
                .StartPosition = FormStartPosition.Manual
                .Location = PointToScreen(New Point(0, 0))
            End With
            ' Closing a form shown with Show disposes it, so the IsDisposed test above builds a
            ' new console the next time.
            AddHandler frmConsole.FormClosed, AddressOf Console_Closed
        End If

        ' The My.Settings.sShowExtPro setting decides whether external process output is visible.
        If My.Settings.sShowExtPro Then
            frmConsole.Show()
        Else
            ' When the console is not to be shown, its window is created without showing it (Invoke
            ' needs the window), and a console shown before is hidden.
            Dim consoleHandle As IntPtr = frmConsole.Handle
            frmConsole.Hide()
        End If
    End Sub

    Private Sub Console_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Unsubscribes from the closed instance so it is not kept by this form's handler list.
        RemoveHandler frmConsole.FormClosed, AddressOf Console_Closed
    End Sub

    ''' <summary>
    ''' With an empty ProcessName, the executable's name is used without quotes or extension; for
    ''' example, "encoder.exe" becomes "encoder". The title also names the active project and clip.
    ''' The console is cleared and starts with the full command line.
    ''' </summary>
    Private Sub UpdateConsoleTitle(ByVal si As ProcessStartInfo, ByVal ProcessName As String)
        If ProcessName = "" Then ProcessName = Path.GetFileNameWithoutExtension(si.FileName.Replace(ControlChars.Quote, ""))

        Dim Contents As String = "{0} Output - {1} - Clip#{2} ({3})"
        frmConsole.Text = String.Format(Contents, ProcessName, MyConst.ActiveProjectName, MyConst.ActiveClipNum, MyConst.ActiveClipName)
        frmConsole.Clear()
        frmConsole.ConsoleText = String.Format("Command Line:{2}{0} {1} {2}{2}", si.FileName, si.Arguments, vbCrLf)
    End Sub

#End Region

    Private Sub tsmiAddNewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAddNewUser.Click
        Methods.ShowUserMgr(Me)
    End Sub

    ''' <summary>
    ''' Only WebException is caught. A 404 is recognized by its exact English message and given a
    ''' plain text; other network errors show their own message. Both are logged under this method's
    ''' name.
    ''' </summary>
    Private Sub tsmiCheckUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCheckUpdate.Click
        Try
            Dim u As New UpdateGui
            u.ShowDialog(Me)
        Catch ex As System.Net.WebException
            If ex.Message = "The remote server returned an error: (404) Not Found." Then
                Dim msg As String = "File or data was not found on server."
                MessageBox.Show(msg, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(ex.Message, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Methods.ErrorLogger(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

#Region " Data Items "
    ''' <summary>
    ''' Returns the Value of the reader's item with the given id.
    ''' </summary>
    Private Function GetValue(ByVal reader As DataReader, ByVal Item As DataItem.ItemIDs) As String
        Return reader.GetDataItem(Item).Value
    End Function

#End Region 'Data Items

#End Region

End Class
End Namespace
