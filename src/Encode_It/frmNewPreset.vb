' Dialog that saves the main form's current audio, video and settings pages as a named preset.
' Load appends each value read from those pages to this form's matching labels, fills the format
' list for the active job type, and places two hidden boxes on the video page under the main
' form's control names. Choosing a format refills the codec list, and both choices are copied into
' those hidden boxes. Saving validates the name, format, codec and optional device destination,
' then writes a new preset or, after confirmation, replaces an existing one. The caller must set
' tpAudio, tpVideo, tpSettings, PreSetList and SelectedIndex before showing the form, because Load
' and saving read them.
Option Explicit On
Option Strict On

Imports System.Xml

Namespace Encode_It
''' <summary>
''' Modal dialog that reports its result through PresetAdded once it closes.
''' </summary>
Public Class frmNewPreset

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Undoes what Load attached: the key filter on the custom format box and the two hidden boxes
    ''' on the video page.
    ''' </summary>
    Private Sub frmNewPreset_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler txtCustomFormat.KeyPress, AddressOf supressKeys
        ' The hidden boxes Load put on the main form's page come off it again, so the page's own
        ' txtVideoCodec and txtVideoFmt are the ones found by name afterwards.
        tpVideoCtrls.Controls.Remove(txtVideoCodec) : tpVideoCtrls.Controls.Remove(txtVideoFmt)
    End Sub

    ''' <summary>
    ''' The page and panel fields must already be set, because the label setters below look controls
    ''' up on them.
    ''' </summary>
    Private Sub frmNewPreset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler txtCustomFormat.KeyPress, AddressOf supressKeys

        ' For F_MPEG4 the title gains two spaces and "(MPEG-4)"; for a job type with no suffix,
        ' only the two spaces are added.
        Me.Text &= Space(2) & GetSuffix()

        ' MainFrm's controls supply only their names; the values themselves are read from the
        ' pages passed in through the setters.
        With MainFrm

            ' Each label gets a space and the page's value appended, so a label reading
            ' "Channels:" with the page showing "2" ends as "Channels: 2".
            SetAudioTxt(.cmbAudioBitrate, Me.cmbAudioBitrate)
            SetAudioTxt(.cmbAudioCodec, Me.cmbAudioCodec)
            SetAudioTxt(.cmbCHs, Me.cmbCHs)
            SetAudioTxt(.cmbSamplingFreq, Me.cmbSamplingFreq)

            SetVideoTxt(.cmbVideoBitrate, Me.cmbVideoBitrate)
            SetVideoTxt(.txtCustWidth, Me.txtCustWidth)
            SetVideoTxt(.txtCustHeight, Me.txtCustHeight)
            SetVideoTxt(.txtFrameRate, Me.txtFrameRate)
            ' Check boxes are shown as On or Off, through strConV.
            SetVideoTxt(.chkHighQuality, Me.chkHighQuality)
            SetVideoTxt(.chkTwoPass, Me.chkTwoPass)
            ' The hidden boxes take the main form's names, so the video page holds this dialog's
            ' codec and format choices under those names while it is open.
            txtVideoCodec.Name = MainFrm.txtVideoCodec.Name : txtVideoCodec.Visible = False
            txtVideoFmt.Name = MainFrm.txtVideoFmt.Name : txtVideoFmt.Visible = False
            tpVideoCtrls.Controls.AddRange(New Control() {txtVideoCodec, txtVideoFmt})

        End With

        ' Only MPEG-2 and MPEG-4 job types fill the format list.
        Select Case ActivePreset
            Case frameJobType.E_MPEG2
                cmbVideoFormat.Items.AddRange(MyConst.mpeg2Formats)
            Case frameJobType.F_MPEG4
                cmbVideoFormat.Items.AddRange(MyConst.mpeg4Formats)
        End Select

        ' Setting index 0 raises SelectedIndexChanged, which fills the codec list and the hidden
        ' format box. CreatePreset rejects index 0, so the user must pick another entry.
        cmbVideoFormat.SelectedIndex = 0
    End Sub
#End Region

#Region "Setters"

    ''' <summary>
    ''' Page whose controls are read by name for the audio labels and passed on when the preset node
    ''' is built.
    ''' </summary>
    Public WriteOnly Property tpAudio() As TabPage
        Set(ByVal value As TabPage)
            tpAudioCtrls = value
        End Set
    End Property

    Public WriteOnly Property tpVideo() As TabPage
        Set(ByVal value As TabPage)
            tpVideoCtrls = value
        End Set
    End Property

    ''' <summary>
    ''' The integer is cast straight to frameJobType, so the caller's index must follow the enum's
    ''' numeric values.
    ''' </summary>
    Public WriteOnly Property SelectedIndex() As Integer
        Set(ByVal value As Integer)
            ActivePreset = CType(value, frameJobType)
        End Set
    End Property

    Public WriteOnly Property tpSettings() As Panel
        Set(ByVal value As Panel)
            tpSettingsCtrls = value
        End Set
    End Property

    ''' <summary>
    ''' Names of existing presets, which PresetExists checks the typed name against.
    ''' </summary>
    Public WriteOnly Property PreSetList() As ArrayList
        Set(ByVal value As ArrayList)
            CurrentPresets = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the name only after a new preset is made. It stays empty on Cancel and when an
    ''' existing preset is replaced.
    ''' </summary>
    Public ReadOnly Property PresetAdded() As String
        Get
            Return NewPreset
        End Get
    End Property

#End Region

#Region "Private Methods"

#Region "Windows"

#Region "Form"
#Region "Setters/Getters"
    ''' <summary>
    ''' Turns a check state into the "On"/"Off" text shown in the labels.
    ''' </summary>
    Private Function strConV(ByVal state As Boolean) As String
        Select Case state
            Case True : Return "On"
            Case Else : Return "Off"
        End Select
    End Function
#End Region

    ''' <summary>
    ''' Returns "(MPEG-2)" or "(MPEG-4)" for those job types and an empty string for any other.
    ''' </summary>
    Private Function GetSuffix() As String
        Dim suffix As String = String.Empty

        Select Case ActivePreset
            Case frameJobType.E_MPEG2
                suffix = "(MPEG-2)"
            Case frameJobType.F_MPEG4
                suffix = "(MPEG-4)"
        End Select

        Return suffix
    End Function

#End Region

#End Region

#Region "Panel"
#Region "Setters/Getters"
    ''' <summary>
    ''' Finds the control on the audio page that has the main form control's name and appends a
    ''' space and its text to this form's control.
    ''' </summary>
    Private Sub SetAudioTxt(ByVal MainFormControl As Control, ByVal thisFormControl As Control)
        Dim temp As Control = tpAudioCtrls.Controls.Item(MainFormControl.Name)
        thisFormControl.Text &= Space(1) & temp.Text
    End Sub

    Private Sub SetVideoTxt(ByVal MainFormControl As Control, ByVal thisFormControl As Control)
        ' Check boxes are read through Checked, because their text is a caption, not a value.
        If TypeOf MainFormControl Is CheckBox Then
            Dim temp As CheckBox = CType(tpVideoCtrls.Controls.Item(MainFormControl.Name), CheckBox)
            thisFormControl.Text &= Space(1) & strConV(temp.Checked)
        Else
            Dim temp As Control = tpVideoCtrls.Controls.Item(MainFormControl.Name)
            thisFormControl.Text &= Space(1) & temp.Text
        End If
    End Sub

    ''' <summary>
    ''' Copies every item of the video page's combo box of the same name, then selects the same item
    ''' here.
    ''' </summary>
    Private Sub SetFmtCodec(ByVal MainFormControl As ComboBox, ByVal thisFormControl As ComboBox)
        Dim temp As ComboBox = CType(tpVideoCtrls.Controls.Item(MainFormControl.Name), ComboBox)

        thisFormControl.Items.AddRange(New ArrayList(temp.Items).ToArray)
        thisFormControl.SelectedItem = temp.SelectedItem
    End Sub
#End Region

#End Region

#Region "WPD Controls"
    ''' <summary>
    ''' The list index goes to wpdDevices as the device number.
    ''' </summary>
    Private Sub btnDeviceInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeviceInfo.Click
        wpdDevices.ShowDeviceInfo(cmbDeviceList.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Runs only when the list becomes enabled; rb_CheckedChanged sets the buttons when it is
    ''' disabled. The info and new-folder buttons need a real device, index 1 or higher.
    ''' </summary>
    Private Sub cmbDeviceList_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDeviceList.EnabledChanged
        If cmbDeviceList.Enabled Then
            If DeviceSelected Then
                btnDeviceInfo.Enabled = True
                btnNewMtpFolder.Enabled = True
            Else
                btnDeviceInfo.Enabled = False
                btnNewMtpFolder.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The folder list is cleared first, so picking the index 0 entry leaves it empty.
    ''' </summary>
    Private Sub cmbDeviceList_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDeviceList.SelectionChangeCommitted
        Me.cmbDevDir.Items.Clear()
        If DeviceSelected Then
            btnDeviceInfo.Enabled = True
            UpdateDirList()
            Me.cmbDevDir.Focus()
        Else
            btnDeviceInfo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Folders are listed for the device at the list index held in DevID.
    ''' </summary>
    Private Sub UpdateDirList()
        Me.cmbDevDir.Items.AddRange(wpdDevices.GetDirListing(Me.DevID))
    End Sub

    ''' <summary>
    ''' Fills the device list, which CtrlValueOk expects to have happened before a device can be
    ''' chosen.
    ''' </summary>
    Private Sub wpdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMtpSetup.Click
        wpdDevices.FillDevComboBox(Me.cmbDeviceList)
    End Sub

    Private ReadOnly Property DevID() As Integer
        Get
            Return Me.cmbDeviceList.SelectedIndex
        End Get
    End Property

    ''' <summary>
    ''' Index 0 and -1 (nothing selected) both mean no device.
    ''' </summary>
    Private ReadOnly Property DeviceSelected() As Boolean
        Get
            If cmbDeviceList.SelectedIndex >= 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The whole device setup group follows the check box, so destinations count only while sending
    ''' to a device.
    ''' </summary>
    Private Sub chkSendToWpd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSendToWpd.CheckedChanged
        Dim temp As CheckBox = CType(sender, CheckBox)
        Me.grpWpdSetup.Enabled = temp.Checked
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, and only rbMsc's state decides. Unchecked means MTP
    ''' mode and checked means mass storage mode.
    ''' </summary>
    Private Sub rb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMsc.CheckedChanged, rbMtp.CheckedChanged
        Const yes As Boolean = True, no As Boolean = False
        Select Case rbMsc.Checked
            Case no
                Me.txtMscPath.Enabled = no : Me.btnMscPath.Enabled = no : Me.cmbDevDir.Enabled = yes
                ' Enabling the device list fires its EnabledChanged handler, which sets the info
                ' button from the selection. The new-folder button is then enabled anyway, and its
                ' Click handler checks the selection itself.
                Me.cmbDeviceList.Enabled = yes : Me.btnMtpSetup.Enabled = yes : Me.btnNewMtpFolder.Enabled = yes
                Me.cmbDeviceList.Focus()
            Case yes
                Me.txtMscPath.Enabled = yes : Me.btnMscPath.Enabled = yes : Me.cmbDevDir.Enabled = no
                Me.cmbDeviceList.Enabled = no : Me.btnDeviceInfo.Enabled = no : Me.btnMtpSetup.Enabled = no
                Me.btnNewMtpFolder.Enabled = no : Me.btnMscPath.Focus()
        End Select
    End Sub

#Region "Given Preset"
    ''' <summary>
    ''' True when the typed name matches an entry of the caller's preset list, as IsInArrayLst
    ''' compares them.
    ''' </summary>
    Private Function PresetExists() As Boolean
        Return Encode_It.IsInArrayLst(txtPresetName.Text, CurrentPresets)
    End Function

    ''' <summary>
    ''' Names in alStaticRW are presets that cannot be replaced.
    ''' </summary>
    Private Function UnDeleteable() As Boolean
        Return IsInArrayLst(txtPresetName.Text, alStaticRW)
    End Function
#End Region

#End Region

#Region "Get mp4 files from mass storage device"
    ''' <summary>
    ''' wpdDevices fills the path box directly.
    ''' </summary>
    Private Sub btnMscPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMscPath.Click
        wpdDevices.FillMscSearchPath(txtMscPath)
    End Sub

    ''' <summary>
    ''' Greys the label and box together. The box takes the form's colour when disabled, so it looks
    ''' inactive.
    ''' </summary>
    Private Sub txtMscPath_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMscPath.EnabledChanged
        Dim temp As TextBox = CType(sender, TextBox)
        Me.lblBrowser.Enabled = temp.Enabled
        If temp.Enabled Then
            temp.BackColor = SystemColors.Window
        Else
            temp.BackColor = Me.BackColor
        End If
    End Sub
#End Region

#Region "Form specific"

#Region "Preset"
    ''' <summary>
    ''' Checks run in order, and each failure shows a message, focuses the control to fix and leaves
    ''' the dialog open.
    ''' </summary>
    Private Sub CreatePreset(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePreset.Click
        Const yes As Boolean = True
        Dim iPreset As String = txtPresetName.Text
        Dim cap As String, msg As String
        Dim dlg As DialogResult

        If iPreset.Length <= 0 Then
            MessageBox.Show("Enter a valid preset name!", "Create New Preset", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtPresetName.Focus() : Exit Sub
        End If

        ' Index 0 is rejected as well as -1.
        If cmbVideoFormat.SelectedIndex <= 0 Then
            MessageBox.Show("Select a valid video format!", "Create New Preset", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbVideoFormat.Focus() : Exit Sub
        End If
        ' A format outside the codec mapping leaves the codec list empty, so it is stopped here.
        If cmbvideoCodec.SelectedItem Is Nothing Then
            MessageBox.Show("Select a valid video codec!", "Create New Preset", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbvideoCodec.Focus() : Exit Sub
        End If

        ' The destination is checked only when sending to a device. MTP needs both a device and a
        ' folder, and mass storage needs an existing directory.
        If chkSendToWpd.Checked Then
            Select Case rbMsc.Checked
                ' Not yes is False, so this branch is MTP mode.
                Case Not yes
                    If CtrlValueOk(Me.cmbDeviceList) AndAlso CtrlValueOk(Me.cmbDevDir) Then
                        'Good to go
                    Else
                        Exit Sub
                    End If
                Case yes
                    If Not CtrlValueOk(Me.txtMscPath) Then Exit Sub
            End Select
        End If

        ' Mono disables the owner while this dialog is open, and UpdatePresetNode stores a
        ' disabled control as "ControlOff", so the owner's pages are enabled again to be read.
        Owner.Enabled = True
        ' A new name goes straight to MakePreset. An existing name is replaced only after the user
        ' agrees and only if it is not in the protected list.
        If PresetExists() Then
            If Not UnDeleteable() Then
                msg = String.Format("Preset '{0}' already exists!{1}Replace existing file?", iPreset, vbNewLine)
                dlg = MessageBox.Show(msg, "Save Preset", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                Select Case dlg
                    Case DialogResult.Yes
                        ' Replacing leaves NewPreset empty, so PresetAdded reports nothing for a
                        ' replaced preset.
                        EditPreset(iPreset)
                    Case Else
                        txtPresetName.Focus() : txtPresetName.SelectAll() : Exit Sub
                End Select
            Else
                If UnDeleteable() Then
                    'Dont over write this preset
                    cap = String.Format("Preset '{0}' cannont be overwritten!", iPreset)
                    MessageBox.Show(cap, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        Else
            NewPreset = MakePreset(iPreset)
        End If

        ' Reached after a preset is made or replaced. Every failed check exits before this line.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The device controls go in alongside the pages so the preset keeps the destination. True
    ''' marks a new preset, and the name is read back from the returned node's "name" attribute.
    ''' </summary>
    Private Function MakePreset(ByVal iPreset As String) As String
        Dim hCtrls() As Control = New Control() {rbMsc, rbMtp, txtMscPath, cmbDeviceList, cmbDevDir, chkSendToWpd}
        Dim root As XmlNode = UpdatePresetNode(iPreset, tpAudioCtrls, tpVideoCtrls, tpSettingsCtrls, hCtrls, True)
        Return root.Attributes.ItemOf("name").Value
    End Function

    ''' <summary>
    ''' Builds the node with the same controls but False, then hands it to ReplacePreset to
    ''' overwrite the stored preset of that name.
    ''' </summary>
    Private Sub EditPreset(ByVal iPreset As String)
        Dim historyCtrls() As Control = New Control() {rbMsc, rbMtp, txtMscPath, cmbDeviceList, cmbDevDir, chkSendToWpd}
        ReplacePreset(iPreset, UpdatePresetNode(iPreset, tpAudioCtrls, tpVideoCtrls, tpSettingsCtrls, historyCtrls, False))
    End Sub
#End Region

    ''' <summary>
    ''' Clears the result so the caller sees no new preset.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        NewPreset = String.Empty : Me.Close()
    End Sub

#Region "Video Format - Codec Validation"
    ''' <summary>
    ''' Old codecs are cleared first, so a format with no mapping leaves no codec to choose.
    ''' </summary>
    Private Sub cmbVideoFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVideoFormat.SelectedIndexChanged
        cmbvideoCodec.Items.Clear()
        Dim videoFMT As String = cmbVideoFormat.SelectedItem.ToString

        Select Case videoFMT
            Case "mov", "svi", "3gp", "mp4", "avi"
                cmbvideoCodec.Items.AddRange(mp4Codecs)
            Case "mpg"
                cmbvideoCodec.Items.AddRange(mpgCodecs)
        End Select

        ' Selecting the first codec raises the codec list's SelectedIndexChanged, which updates
        ' the hidden codec box.
        If cmbvideoCodec.Items.Count >= 1 Then cmbvideoCodec.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Handles both lists and uses the sender to decide which hidden box to update, so the boxes
    ''' always follow the current choices.
    ''' </summary>
    Private Sub cmbvideoCodec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVideoFormat.SelectedIndexChanged, cmbvideoCodec.SelectedIndexChanged
        Dim temp As ComboBox = CType(sender, ComboBox)
        If temp.Equals(Me.cmbvideoCodec) Then
            txtVideoCodec.Text = temp.SelectedItem.ToString
        ElseIf temp.Equals(Me.cmbVideoFormat) Then
            txtVideoFmt.Text = temp.SelectedItem.ToString
        End If
    End Sub
#End Region

#Region "Form Controls"
    ''' <summary>
    ''' Without a device, CtrlValueOk is called only to show the matching message and move focus.
    ''' </summary>
    Private Sub btnNewWpdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewMtpFolder.Click
        If Me.DeviceSelected Then
            CreateNewFolderDialog()
        Else
            CtrlValueOk(Me.cmbDeviceList)
        End If
    End Sub

    ''' <summary>
    ''' Returns True for a usable value or for a control it does not check. Otherwise it shows a
    ''' message, focuses the control to fix and returns False.
    ''' </summary>
    Private Function CtrlValueOk(ByVal ctrl As Control) As Boolean
        Dim msg As String = "", cap As String = "", focusCtrl As Control = Nothing
        Dim sel As String, sDirName As String, sPath As String

        If ctrl.Equals(Me.cmbDeviceList) Then
            If Me.cmbDeviceList.SelectedItem Is Nothing Then
                ' No selected item means the list was never filled, so the user is sent to the
                ' setup button. An index 0 selection asks for a device instead.
                sel = ""
            ElseIf Not DeviceSelected Then
                sel = "<Select Device>"
            Else
                sel = Me.cmbDeviceList.SelectedItem.ToString
            End If

            Select Case sel
                Case "<Select Device>"
                    msg = "Select device from list." : cap = "Select Device"
                    focusCtrl = Me.cmbDeviceList : Exit Select
                Case ""
                    msg = String.Format("Device list must be refreshed before adding a new folder.{0}Refresh list by clicking the '{1}' button.", vbNewLine, Me.btnMtpSetup.Text)
                    cap = "Refresh Device List"
                    focusCtrl = Me.btnMtpSetup : Exit Select
                Case Else
                    Return True
            End Select

        ElseIf ctrl.Equals(Me.cmbDevDir) Then
            ' An empty folder list or no selection both count as no folder.
            If Me.cmbDevDir.SelectedItem Is Nothing Then
                sDirName = ""
            Else
                sDirName = Me.cmbDevDir.SelectedItem.ToString
            End If

            Select Case sDirName
                Case ""
                    msg = String.Format("Valid destination folder was not selected.") : cap = "Select Folder"
                    focusCtrl = Me.cmbDevDir : Exit Select
                Case Else
                    Return True
            End Select

        ElseIf ctrl.Equals(Me.txtMscPath) Then
            sPath = Me.txtMscPath.Text : cap = "Device Path"

            ' An empty path and a missing directory each get their own message, and both send
            ' focus to the browse button.
            If sPath = "" Then
                msg = String.Format("Valid device path was not found")
            ElseIf Not IO.Directory.Exists(sPath) Then
                msg = String.Format("Path '{0}' does not exists", sPath)
            ElseIf IO.Directory.Exists(sPath) Then
                Return True ' Path exists, good to go
            End If

            focusCtrl = Me.btnMscPath
        Else
            ' Any other control is accepted without a check.
            Return True
        End If

        MessageBox.Show(msg, cap, MessageBoxButtons.OK, MessageBoxIcon.Information)
        focusCtrl.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Opens the folder-name box modally. Its handlers are attached before ShowDialog and removed
    ''' after it returns.
    ''' </summary>
    Private Sub CreateNewFolderDialog()
        Dim dlg As New MyInputBox
        Dim tbox As TextBox = dlg.txtNewWpdFolder

        AddHandler tbox.KeyPress, AddressOf supressKeys
        AddHandler tbox.Validating, AddressOf tbox_validating
        AddHandler dlg.cmdOk.Click, AddressOf OkClicked

        With dlg
            .StartPosition = FormStartPosition.Manual
            Dim rects() As Rectangle = New Rectangle() {dlg.Bounds, Me.grpWpdSetup.Bounds}
            ' Position comes from GetCenter and GetMiddle applied to the box's bounds and the
            ' device group's bounds, converted from this form's client coordinates to screen
            ' coordinates.
            .Location = Me.PointToScreen(New Point(GetCenter(rects), GetMiddle(rects)))
            .ShowIcon = False : .ShowInTaskbar = False
            .Controls.Add(tbox)
            .ShowDialog(Me)
        End With

        RemoveHandler tbox.KeyPress, AddressOf supressKeys
        RemoveHandler tbox.Validating, AddressOf tbox_validating
        RemoveHandler dlg.cmdOk.Click, AddressOf OkClicked
    End Sub

    ''' <summary>
    ''' The sender is the input box's OK button, so its parent is taken as the input box.
    ''' </summary>
    Private Sub OkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        Dim sFrm As Form = CType(btn.Parent, Form)
        ' The folder is made only on OK, with the name that passed validation. A box closed with
        ' its X makes nothing.
        Dim folderName As String = CType(sFrm, MyInputBox).txtNewWpdFolder.Text
        ' The list item is whatever makeWpdDir returns, while the selection is set by the typed
        ' name.
        cmbDevDir.Items.Add(wpdDevices.makeWpdDir(Me.DevID, folderName)) : cmbDevDir.SelectedItem = folderName
        sFrm.Close()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box, such as on clicking OK. Setting e.Cancel keeps focus in the
    ''' box, so OK's Click, which makes the folder, does not fire until a name passes.
    ''' </summary>
    Private Sub tbox_validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Rejects an empty name and any name already in the device folder list.
        Dim tbox As TextBox = CType(sender, TextBox)
        Dim folderName As String

        folderName = tbox.Text

        Select Case folderName
            Case ""
                MessageBox.Show("Please enter a valid folder name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                tbox.SelectAll()
                e.Cancel = True
            Case Else
                ' Duplicates are checked against the folder list currently loaded, not the device
                ' itself.
                If IsInArrayLst(folderName, New ArrayList(cmbDevDir.Items)) Then
                    'dir exists
                    MessageBox.Show(String.Format("Folder '{0}' already exists!", folderName), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    tbox.SelectAll()
                    e.Cancel = True
                Else : e.Cancel = False
                End If
        End Select
    End Sub

#End Region

#End Region

#Region "Declarations"
    ''' <summary>
    ''' Owner's pages, set by the setters. These are read for labels and for building the preset
    ''' node.
    ''' </summary>
    Private tpAudioCtrls As TabPage
    Private tpVideoCtrls As TabPage
    Private tpSettingsCtrls As Panel
    ''' <summary>
    ''' Job type that decides the format list and the title suffix.
    ''' </summary>
    Private ActivePreset As frameJobType
    Private CurrentPresets As ArrayList
    ''' <summary>
    ''' The hidden boxes live only on this form until Load adds them to the video page; FormClosing
    ''' removes them again.
    ''' </summary>
    Private txtVideoCodec As New TextBox 'Match Labels in main menu
    Private txtVideoFmt As New TextBox 'Match Labels in main menu
    ''' <summary>
    ''' Empty until MakePreset succeeds.
    ''' </summary>
    Private NewPreset As String = String.Empty
#End Region

End Class

End Namespace
