' Part of MainFrm that saves the current form state as the default preset and handles the demux
' and remove-ad checkboxes. The save click checks the device destination controls first, then
' calls SaveSettings, and only if that succeeds builds a preset node from the audio and video
' tabs, the processing group and the device controls and hands it to ReplacePreset.
Imports System.ComponentModel


Namespace Encode_It
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "MainFrm Enums"
#End Region

#Region "Invoker Delegates"
    Private Delegate Sub DownloadedMediaInfo_Invoker()
    Private Delegate Sub downloadUpdate_Invoker(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Single, ByVal span As Double, ByVal SrcFileLength As Long)
    Private Delegate Sub mediaInfo_Change_Invoker(ByVal cinfo As ffmpegInfo)
#End Region


#Region "Default Presets"
#Region "OnClick Events"




    Private Sub SetDefaultPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' When sending to a device is turned on, nothing is saved unless the destination is valid:
        ' txtMscPath when rbMsc is chosen, otherwise both cmbDeviceList and cmbDevDir.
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
            ' The tooltip text and preset combo are taken off their tab pages while
            ' UpdatePresetNode reads those pages, so they are not among the children it sees;
            ' Controls.Add then puts them back at the end of each collection.
            tpAudio.Controls.Remove(ToolTipText)
            tpVideoA.Controls.Remove(cmbPresets)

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
#End Region

#Region "Preset Selections"
    Private Sub cmbPresets_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmbPresets.Focus()
    End Sub

#Region "ffmpeg Options"
#End Region
#End Region

#Region "Form OnSelectChange Events"
#End Region

#Region "Control Events"
#Region "Dropdowns"
#End Region

#Region "Checkboxes"
    Private Sub chkDemux_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDemux.CheckedChanged, chkRemoveAd.CheckedChanged
        With CType(sender, CheckBox)
            ' If BinaryToByte gives zero or less for the three check states, the checkbox that
            ' raised the event is turned back on; one or more leaves it unchanged.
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
