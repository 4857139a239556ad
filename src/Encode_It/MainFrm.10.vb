Imports System.ComponentModel


Namespace Encode_It
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "MainFrm Enums"
    Public Enum ProjectType As Byte
        UserAddNew
        FirstInstance
        AddNewMultiInstance_DragDrop
    End Enum
    Private Enum State As Byte
        Enable
        Disable
    End Enum
#End Region

#Region "Invoker Delegates"
    Private Delegate Sub DG_CommentsNG_Invoker(ByVal process As String, ByVal dgvRow As System.Windows.Forms.DataGridViewRow)
    Private Delegate Sub DG_CommentsOK_Invoker(ByVal process As String, ByVal dgvRow As System.Windows.Forms.DataGridViewRow)
    Private Delegate Sub DG_ErrorInvoker(ByVal inMsg As String, ByVal dgvRow As System.Windows.Forms.DataGridViewRow)
    Private Delegate Function DeleteMessageBox_Invoker(ByVal userMsg As String) As System.Windows.Forms.DialogResult
    Private Delegate Sub DownloadedMediaInfo_Invoker()
    Private Delegate Sub MscCopyUpdate_Invoker(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Single, ByVal span As Double, ByVal SrcFileLength As Long)
    Private Delegate Sub dnldUpdate_Invoker(ByVal displayName As String, ByVal LinkOrFullpath As String, ByVal ProcessPath As String, ByVal FileSize As String)
    Private Delegate Sub downloadUpdate_Invoker(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Single, ByVal span As Double, ByVal SrcFileLength As Long)
    Private Delegate Sub errorThrown_Invoker()
    Private Delegate Sub mediaInfo_Change_Invoker(ByVal cinfo As ffmpegInfo)
    Private Delegate Sub prgStatus_Invoker(ByVal dr As System.Windows.Forms.DataGridViewRow, ByVal passNum As String)
    Private Delegate Sub process_Change_Invoker(ByVal str As String)
    Private Delegate Sub projectSelector_Invoker(ByVal dr As System.Windows.Forms.ToolStripMenuItem)
    Private Delegate Sub wpdCopyWait_Invoker(ByVal filename As String, ByVal EndCmd As Boolean, ByVal PID As Integer)
#End Region


#Region "Default Presets"
#Region "OnClick Events"
    ''' <summary>
    ''' An empty name or one already in the list cancels validation, so focus stays in the box with
    ''' its text selected.
    ''' </summary>
    Private Sub txtNewWpdFolder_validating(ByVal sender As Object, ByVal e As CancelEventArgs)
        With CType(sender, TextBox)
            Dim FolderName As String = .Text
            Select Case FolderName
                Case ""
                    MessageBox.Show("Please enter a valid folder name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .SelectAll()
                    e.Cancel = True
                    Exit Sub
                Case Else
                    ' Only a new name creates a folder on the device. The created entry is added
                    ' to the list and the typed name is then selected.
                    If Not IsInArrayLst(FolderName, New ArrayList(cmbDevDir.Items)) Then
                        cmbDevDir.Items.Add(wpdDevices.makeWpdDir(Me.DevID, FolderName))
                        cmbDevDir.SelectedItem = FolderName
                        e.Cancel = False
                        Exit Sub
                    Else
                        MessageBox.Show("Folder '" & FolderName & "' already exists!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .SelectAll()
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select
        End With
    End Sub

    Private Sub btnDeviceInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        wpdDevices.ShowDeviceInfo(Me.DevID)
    End Sub

    Private Sub btnMscPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        wpdDevices.FillMscSearchPath(Me.txtMscPath)
    End Sub

    Private Sub txtMscPath_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With CType(sender, TextBox)
            lblBrowser.Enabled = .Enabled
            If .Enabled Then
                .BackColor = SystemColors.Window
            Else
                .BackColor = Me.BackColor
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the current settings into the active preset, after the device target checks pass and
    ''' the user confirms.
    ''' </summary>
    Private Sub SetDefaultPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' When sending to a device, a media transfer target needs a valid device and folder, and a
        ' storage target needs a valid path. Any failing check returns before anything is saved.
        If chkSendToWpd.Checked = True Then
            If Not rbMsc.Checked Then
                If Not (CtrlValueOk(cmbDeviceList) AndAlso CtrlValueOk(cmbDevDir)) Then
                    Exit Sub
                End If
            Else
                If rbMsc.Checked = True Then
                    If Not CtrlValueOk(txtMscPath) Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dim DfltPreset As String = ActivePreset
        If SaveSettings(DfltPreset) Then
            ' These two controls are taken off their tab pages while the preset node is built from
            ' those pages, then put back. Re-adding appends each to the end of its page's Controls
            ' collection.
            tpAudio.Controls.Remove(ToolTipText)
            tpVideoA.Controls.Remove(cmbPresets)

            ' The device target controls are passed separately from the tab pages.
            Dim uVntrls() As Control = _
            {rbMsc, _
              rbMtp, _
              txtMscPath, _
              cmbDeviceList, _
              cmbDevDir, _
              chkSendToWpd}

            ReplacePreset(DfltPreset, _
                UpdatePresetNode(DfltPreset, tpAudio, tpVideoA, grpProcessing, uVntrls, False))


            tpAudio.Controls.Add(ToolTipText)
            tpVideoA.Controls.Add(cmbPresets)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns True only for Yes; any other answer leaves the preset unchanged.
    ''' </summary>
    Private Function SaveSettings(ByVal PresetName As String) As Boolean
        Dim msg As String = "Are you sure you want to save settings to '" + PresetName + "'?"
        Select Case MessageBox.Show(msg, "Save Preset '" + PresetName + "'", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes
                Return True
            Case Else
                Return False
        End Select
    End Function
#End Region

#Region "Preset Selections"
    Private Sub cmbPresets_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmbPresets.Focus()
    End Sub

#Region "ffmpeg Options"
    Private Sub txtCustWidth_Validated(ByVal sender As Object, ByVal e As EventArgs)
        ' A resolution not among the listed items falls back to the "Custom Resolution" entry.
        If cmbResolution.Items.Contains(Me.Resolution) Then
            cmbResolution.SelectedItem = Me.Resolution
        Else
            cmbResolution.SelectedItem = "Custom Resolution"
        End If
    End Sub
#End Region
#End Region

#Region "Form OnSelectChange Events"
    ''' <summary>
    ''' Files are deleted only after the user answers Yes.
    ''' </summary>
    Private Sub tsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tmpDir As String = GetAppTempDir(tempDirType.SavedToMySettings)
        Dim msg As String = "Delete all files in '" + tmpDir + "'"
        Dim result As DialogResult = _
            MessageBox.Show( _
                msg, _
                "Clear Temporary Directory", _
                MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question)


        If result = Windows.Forms.DialogResult.Yes Then
            ClearDirectory(tmpDir)
        End If
    End Sub
#End Region

#Region "Control Events"
#Region "Dropdowns"
    ''' <summary>
    ''' Widens the drop-down to fit the widest item, never narrower than the box. With a 120 px box
    ''' and items measuring 90 and 210 px, the list opens 210 px wide. With no items it matches the
    ''' box.
    ''' </summary>
    Private Sub cmbSrcPath_DropDown(ByVal sender As Object, ByVal e As EventArgs)
        ' Guards the cast below, so any other sender is ignored.
        If Not (TypeOf (sender) Is ComboBox) Then Exit Sub
        With CType(sender, ComboBox)
            Dim NumberOfItems As Integer = .Items.Count
            Select Case NumberOfItems
                Case Is <= 0
                    .DropDownWidth = .Width
                Case 1
                    Dim maxLength As Integer = _
                        CInt(.CreateGraphics.MeasureString(.Items(0).ToString, .Font).Width)


                    If maxLength > .Width Then
                        .DropDownWidth = maxLength
                    Else
                        .DropDownWidth = .Width
                    End If

                Case Is >= 2
                    Dim maxLength As Integer = .Width

                    For id As Integer = 0 To .Items.Count - 1
                        Dim itemLength As Integer = CInt(.CreateGraphics.MeasureString(.Items(id).ToString, .Font).Width)
                        If itemLength > maxLength Then
                            maxLength = itemLength
                        End If
                    Next
                    .DropDownWidth = maxLength
            End Select
        End With
    End Sub
#End Region

#Region "Checkboxes"
    ''' <summary>
    ''' Only demux and ad removal are handled here, but all three options are read. A zero combined
    ''' value re-checks the box just cleared, so at least one option stays on. That re-check raises
    ''' this event again, which then finds a nonzero value and does nothing.
    ''' </summary>
    Private Sub chkDemux_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDemux.CheckedChanged, chkRemoveAd.CheckedChanged
        With CType(sender, CheckBox)
            Select Case _
                CDec(BinaryToByte(chkDemux.Checked, chkRemoveAd.Checked, chkReCode.Checked))
                Case Is <= 0D
                    .Checked = True
                Case Is >= 1D
            End Select
        End With
    End Sub
#End Region

#End Region


#End Region


End Class

End Namespace
