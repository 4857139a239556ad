' Builds the grid's column-visibility context menu and records which columns are hidden. It also
' reacts to preset and TV-standard choices by enabling preset menu items, refilling the
' audio/video combo boxes and then loading the preset's XML settings. The menu items in cmiDG1 are
' named after grid columns, so the Show All handler and the hidden-columns string both need
' buildContextMenuForDG1 to have run first. Choosing NTSC or PAL moves ActivePresetIndex to the
' matching twin preset.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.MsgBoxResult
Imports Microsoft.VisualBasic.MsgBoxStyle

Namespace Encode_It
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Show Folder, File Settings on right click"
    ''' <summary>
    ''' Adds one checkable item for each name in MyConst.dgColumns, skipping diagnostic columns, and
    ''' ticks it to match that column's current visibility. It then appends Show All. DG1 must
    ''' already have a column for every listed name, because DG1.Columns(t) is looked up by name.
    ''' </summary>
    Private Sub buildContextMenuForDG1()
        Dim tSMI As ToolStripMenuItem
        For Each t As String In MyConst.dgColumns
            If Not (DiagnosticColsLst().Contains(t)) Then
                tsmiDG1 = DirectCast(cmiDG1.Items.Add(t, Nothing, AddressOf DG1_tsmiChkChanged), ToolStripMenuItem)
                tsmiDG1.CheckOnClick = True
                tsmiDG1.Name = t
                tsmiDG1.Checked = DG1.Columns(t).Visible
            End If
        Next
        ' Show All goes last and is not a column item; the other handlers tell it apart by its
        ' Name "tsmiShowAll".
        tSMI = DirectCast(cmiDG1.Items.Add("Show All", Nothing, AddressOf dg1ContextMenuSaveAll_Clicked), ToolStripMenuItem)
        tSMI.Name = "tsmiShowAll"
    End Sub

    ''' <summary>
    ''' The item's Text is used as the column name, so it must match a DG1 column. The hidden list
    ''' is then stored in MyConst.hiddenColsStr, not in My.Settings.
    ''' </summary>
    Private Sub DG1_tsmiChkChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim smi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        DG1.Columns(smi.Text).Visible = smi.Checked
        SaveHiddenColsMemoryStr(True)
    End Sub

    ''' <summary>
    ''' Shows every non-diagnostic column and ticks its menu item. It does not call
    ''' SaveHiddenColsMemoryStr, so the stored string keeps the earlier list until the next save.
    ''' </summary>
    Private Sub dg1ContextMenuSaveAll_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim smi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim dgc As DataGridViewColumn
        Select Case smi.Name
            Case "tsmiShowAll"
                For Each dgc In DG1.Columns
                    If Not (DiagnosticColsLst().Contains(dgc.Name)) Then
                        dgc.Visible = True
                        ' Looking up the item by key works only because each item's Name was set
                        ' to its column name when the menu was built.
                        DirectCast(cmiDG1.Items(dgc.Name), ToolStripMenuItem).Checked = True
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Writes one numbered line per unchecked column between tags. For example, with Size and Path
    ''' hidden it gives "&lt;HiddenCols&gt;", "HiddenCol1:=Size±", "HiddenCol2:=Path±",
    ''' "&lt;/HiddenCols&gt;". With nothing hidden, only the two tags remain. The default False
    ''' writes to My.Settings.sHiddenCols.
    ''' </summary>
    Private Sub SaveHiddenColsMemoryStr(Optional ByVal SaveToMemory As Boolean = False)
        Dim s As String
        s = "<HiddenCols>" & ControlChars.NewLine
        Dim j As Integer
        ' The typed loop variable means every item in cmiDG1 must be a ToolStripMenuItem; any
        ' other item type throws InvalidCastException here.
        For Each tsmi As ToolStripMenuItem In cmiDG1.Items
            If Not tsmi.Checked Then
                Select Case tsmi.Name
                    Case "tsmiShowAll"
                    Case Else
                        ' j counts only hidden columns, so the numbering runs 1, 2, 3 with no
                        ' gaps.
                        j += 1
                        s &= "HiddenCol" & CStr(j) & ":=" & tsmi.Text & "±" & ControlChars.NewLine
                End Select
            End If
        Next
        s &= "</HiddenCols>"
        If SaveToMemory Then
            MyConst.hiddenColsStr = s
        Else
            My.Settings.sHiddenCols = s
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Every block is keyed on ActivePresetIndex rather than cmbPresets.SelectedIndex.
    ''' Read_XML_Settings runs last, after the combo boxes have been refilled.
    ''' </summary>
    Private Sub cmbPresets_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPresets.SelectedIndexChanged

        Select Case ActivePresetIndex
            Case frameJobType.Q_Demutiplex, frameJobType.R_AdScan
                tsMnuPresetSave.Enabled = False
            Case Else
                tsMnuPresetSave.Enabled = True
        End Select

        Select Case ActivePresetIndex
            ' This range uses the numeric order of frameJobType, so every value from A_NTSC_Wide
            ' to R_AdScan counts as a preset that cannot be deleted. Reordering the enum changes
            ' which presets these are.
            Case frameJobType.A_NTSC_Wide To frameJobType.R_AdScan
                tsMnuPresetDelete.Enabled = False
            Case Else
                tsMnuPresetDelete.Enabled = True
        End Select

        ' Only the MPEG2 and MPEG4 presets allow adding a new preset.
        Select Case ActivePresetIndex
            Case frameJobType.E_MPEG2, frameJobType.F_MPEG4
                btnAddPreset.Enabled = True
                tsMnuPresetAddNew.Enabled = True
            Case Else
                btnAddPreset.Enabled = False
                tsMnuPresetAddNew.Enabled = False
        End Select

        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, _
                frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                setDvdAudioComboBoxItems()
        End Select

        ' Any index without its own case, such as a position past R_AdScan, falls back to the
        ' MPEG2 item lists.
        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full
                setLimit(cmbResolution, NTSC_Resolutions)
            Case frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                setLimit(cmbResolution, PAL_Resolutions)
            Case frameJobType.E_MPEG2
                SetMPEG2_AV_ComboBoxItems()
            Case frameJobType.F_MPEG4
                SetMPEG4_AV_ComboBoxItems()

            Case frameJobType.J_FLV
                setFlv_AV_ComboBoxItems()
            Case frameJobType.N_GIF
                setLimit(cmbResolution, CustomResolution)
            Case frameJobType.O_MP3
                SetMP3_ComboBoxItems()
            Case frameJobType.P_AAC
                SetAAC_ComboBoxItems()

            Case frameJobType.G_SamsungSVI
                setSamsung_AV_ComboBoxItems()
            ' For these two job types the resolution is fixed at "Custom Resolution" and cannot be
            ' edited.
            Case frameJobType.Q_Demutiplex, frameJobType.R_AdScan
                cmbResolution.SelectedItem = "Custom Resolution"
                CustResEnabled = False
                cmbResolution.Enabled = False
            Case Else
                SetMPEG2_AV_ComboBoxItems()
        End Select

        Read_XML_Settings(ActivePreset)
    End Sub

    ''' <summary>
    ''' Only direct children of tPage are visited. Exclusions are matched by reference, not by name.
    ''' With no exclusion array, every child is changed. A State other than Enable or Disable leaves
    ''' all controls as they were.
    ''' </summary>
    Private Sub SetTabPageCtrlState(ByVal tPage As TabPage, ByVal ctrlState As State, _
       Optional ByVal ExcludeControlNames() As Control = Nothing)

        If IsNothing(ExcludeControlNames) Then
            For Each j As Control In tPage.Controls
                Select Case ctrlState
                    Case State.Enable
                        j.Enabled = True
                    Case State.Disable
                        j.Enabled = False
                    Case Else
                End Select
            Next
        Else
            Dim ctrlNames As New List(Of Control)
            ctrlNames.AddRange(ExcludeControlNames)
            For Each j As Control In tPage.Controls
                If Not ctrlNames.Contains(j) Then
                    Select Case ctrlState
                        Case State.Enable
                            j.Enabled = True
                        Case State.Disable
                            j.Enabled = False
                        Case Else
                    End Select
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same rule as SetTabPageCtrlState, but for an explicit array with no exclusions. A State
    ''' other than Enable or Disable changes nothing.
    ''' </summary>
    Private Sub SetEachCtrlState(ByVal ctrls() As Control, ByVal ctrlState As State)
        For Each j As Control In ctrls
            If ctrlState = State.Enable Then
                j.Enabled = True
            ElseIf ctrlState = State.Disable Then
                j.Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Acts only on the four DVD presets. It swaps the resolution list and frame rate for the
    ''' chosen standard and keeps the previous resolution position.
    ''' </summary>
    Private Sub cmbStandard_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbStandard.SelectionChangeCommitted
        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, _
                frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                Dim cmb As ComboBox = DirectCast(sender, ComboBox)
                Dim curIndex As Integer = cmbResolution.SelectedIndex
                cmbResolution.Items.Clear()
                If cmb.Text = "NTSC" Then
                    cmbResolution.Items.AddRange(NTSC_Resolutions)
                    ' The NTSC branch sets a frame rate of 29.97; the PAL branch sets 25.0.
                    txtFrameRate.Text = "29.97"

                    ' These are fixed positions in cmbPresets. A PAL preset switches to its NTSC twin,
                    ' and an NTSC preset to its PAL twin; any other position keeps ActivePresetIndex.
                    Select Case cmbPresets.SelectedIndex
                        Case frameJobType.C_PAL_Wide
                            ActivePresetIndex = frameJobType.A_NTSC_Wide
                        Case frameJobType.D_PAL_Full
                            ActivePresetIndex = frameJobType.B_NTSC_Full
                    End Select
                ElseIf cmb.Text = "PAL" Then
                    cmbResolution.Items.AddRange(PAL_Resolutions)
                    txtFrameRate.Text = "25.0"

                    Select Case cmbPresets.SelectedIndex
                        Case frameJobType.A_NTSC_Wide
                            ActivePresetIndex = frameJobType.C_PAL_Wide
                        Case frameJobType.B_NTSC_Full
                            ActivePresetIndex = frameJobType.D_PAL_Full
                    End Select
                End If
                ' The old position is restored by index, not by text, so the same slot in the
                ' other standard's list is selected. An index beyond the new list's end throws
                ' ArgumentOutOfRangeException.
                cmbResolution.SelectedIndex = curIndex
        End Select
    End Sub




#Region "Show Files types"



#End Region



    ''' <summary>
    ''' Keeps Panel1's background the same as the form's whenever the form's colour changes.
    ''' </summary>
    Private Sub MainFrm_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Panel1.BackColor = Me.BackColor
    End Sub





#Region "Crop  Calculation 1 - _AutoCalcFrameSize - Width, Height"
#End Region

#Region "     Calculation 2 - Old Global System  "
#End Region













End Class
End Namespace
