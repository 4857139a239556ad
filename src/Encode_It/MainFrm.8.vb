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
    Private Sub buildContextMenuForDG1()
        Dim tSMI As ToolStripMenuItem
        For Each t As String In MyConst.dgColumns
            If Not (DiagnosticColsLst().Contains(t)) Then
                tsmiDG1 = DirectCast(cmiDG1.Items.Add(t, Nothing, AddressOf DG1_tsmiChkChanged), ToolStripMenuItem)
                tsmiDG1.CheckOnClick = True
                ' The item name and text equal the column name, which lets the handlers look up
                ' DG1.Columns and cmiDG1.Items by it.
                tsmiDG1.Name = t
                tsmiDG1.Checked = DG1.Columns(t).Visible
            End If
        Next
        tSMI = DirectCast(cmiDG1.Items.Add("Show All", Nothing, AddressOf dg1ContextMenuSaveAll_Clicked), ToolStripMenuItem)
        tSMI.Name = "tsmiShowAll"
    End Sub

    Private Sub DG1_tsmiChkChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim smi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        DG1.Columns(smi.Text).Visible = smi.Checked
        SaveHiddenColsMemoryStr(True)
    End Sub

    Private Sub dg1ContextMenuSaveAll_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim smi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim dgc As DataGridViewColumn
        Select Case smi.Name
            Case "tsmiShowAll"
                For Each dgc In DG1.Columns
                    ' Diagnostic columns have no menu item, so looking one up would give Nothing.
                    ' They keep their visibility here.
                    If Not (DiagnosticColsLst().Contains(dgc.Name)) Then
                        dgc.Visible = True
                        DirectCast(cmiDG1.Items(dgc.Name), ToolStripMenuItem).Checked = True
                    End If
                Next
        End Select
    End Sub

    Private Sub SaveHiddenColsMemoryStr(Optional ByVal SaveToMemory As Boolean = False)
        Dim s As String
        s = "<HiddenCols>" & ControlChars.NewLine
        Dim j As Integer
        ' Every item in cmiDG1 must be a ToolStripMenuItem, or this loop throws an
        ' InvalidCastException.
        For Each tsmi As ToolStripMenuItem In cmiDG1.Items
            If Not tsmi.Checked Then
                ' "Show All" has no CheckOnClick and stays unchecked, so without this skip it
                ' would be written as a hidden column.
                Select Case tsmi.Name
                    Case "tsmiShowAll"
                    Case Else
                        j += 1
                        ' Each line reads like "HiddenCol1:=Duration±", numbered from 1 in menu
                        ' order.
                        s &= "HiddenCol" & CStr(j) & ":=" & tsmi.Text & "±" & ControlChars.NewLine
                End Select
            End If
        Next
        s &= "</HiddenCols>"
        ' True keeps the string in MyConst only, and False writes it to the user settings.
        If SaveToMemory Then
            MyConst.hiddenColsStr = s
        Else
            My.Settings.sHiddenCols = s
        End If
    End Sub
#End Region


    Private Sub cmbPresets_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Select Case ActivePresetIndex
            Case frameJobType.N_OutputPlgn, frameJobType.O_DvdDir
                tsMnuPresetSave.Enabled = False
            Case Else
                tsMnuPresetSave.Enabled = True
        End Select

        Select Case ActivePresetIndex
            ' This range uses the numeric order of frameJobType, so every value from A_NTSC_Wide
            ' to O_DvdDir counts as a preset that cannot be deleted. Reordering the enum changes
            ' which presets these are.
            Case frameJobType.A_NTSC_Wide To frameJobType.O_DvdDir
                tsMnuPresetDelete.Enabled = False
            Case Else
                tsMnuPresetDelete.Enabled = True
        End Select

        Select Case ActivePresetIndex
            Case frameJobType.E_MPEG2_AV, frameJobType.F_MPEG4_AV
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

        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full
                setLimit(cmbResolution, NTSC_Resolutions)
            Case frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                setLimit(cmbResolution, PAL_Resolutions)
            Case frameJobType.E_MPEG2_AV
                SetMPEG2_AV_ComboBoxItems()
            Case frameJobType.F_MPEG4_AV
                SetMPEG4_AV_ComboBoxItems()

            Case frameJobType.J_Flv_AV
                setFlv_AV_ComboBoxItems()
            Case frameJobType.K_GIF
                setLimit(cmbResolution, CustomResolution)
            Case frameJobType.L_MP3_ONLY
                SetMP3_ComboBoxItems()
            Case frameJobType.M_AAC_ONLY
                SetAAC_ComboBoxItems()

            Case frameJobType.G_SamsungSP
                setSamsung_AV_ComboBoxItems()
            Case frameJobType.N_OutputPlgn, frameJobType.O_DvdDir
                cmbResolution.SelectedItem = "Custom Resolution"
                CustResEnabled = False
                cmbResolution.Enabled = False
            ' Any preset not named above gets the MPEG-2 lists.
            Case Else
                SetMPEG2_AV_ComboBoxItems()
        End Select

        ' Runs after the combo lists have been filled for the new preset.
        Read_XML_Settings(ActivePreset)
    End Sub

    Private Sub SetTabPageCtrlState(ByVal tPage As TabPage, ByVal ctrlState As State, _
       Optional ByVal ExcludeControlNames() As Control = Nothing)

        If IsNothing(ExcludeControlNames) Then
            For Each j As Control In tPage.Controls
                Select Case ctrlState
                    Case State.Enable
                        j.Enabled = True
                    Case State.Disable
                        j.Enabled = False
                    ' Any other State leaves the control as it is.
                    Case Else
                End Select
            Next
        Else
            Dim ctrlNames As New List(Of Control)
            ctrlNames.AddRange(ExcludeControlNames)
            For Each j As Control In tPage.Controls
                ' Excluded controls match by reference, and only direct children of the page are
                ' changed.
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

    Private Sub SetEachCtrlState(ByVal ctrls() As Control, ByVal ctrlState As State)
        For Each j As Control In ctrls
            If ctrlState = State.Enable Then
                j.Enabled = True
            ElseIf ctrlState = State.Disable Then
                j.Enabled = False
            End If
        Next
    End Sub

    Private Sub cmbStandard_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, _
                frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                Dim cmb As ComboBox = DirectCast(sender, ComboBox)
                ' The old position is reselected in the new list. The NTSC and PAL lists must line
                ' up item for item, and the new list must have at least curIndex + 1 entries.
                Dim curIndex As Integer = cmbResolution.SelectedIndex
                cmbResolution.Items.Clear()
                If cmb.Text = "NTSC" Then
                    cmbResolution.Items.AddRange(NTSC_Resolutions)
                    txtFrameRate.Text = "29.97"

                    ' These are fixed positions in cmbPresets. Positions 2 and 3 switch to NTSC,
                    ' and 0 and 1 switch to PAL; any other position keeps ActivePresetIndex.
                    Select Case cmbPresets.SelectedIndex
                        Case 2
                            ActivePresetIndex = frameJobType.A_NTSC_Wide
                        Case 3
                            ActivePresetIndex = frameJobType.B_NTSC_Full
                    End Select
                ElseIf cmb.Text = "PAL" Then
                    cmbResolution.Items.AddRange(PAL_Resolutions)
                    txtFrameRate.Text = "25.0"

                    Select Case cmbPresets.SelectedIndex
                        Case 0
                            ActivePresetIndex = frameJobType.C_PAL_Wide
                        Case 1
                            ActivePresetIndex = frameJobType.D_PAL_Full
                    End Select
                End If
                cmbResolution.SelectedIndex = curIndex
        End Select
    End Sub

    Private Sub cmbResolution_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim selIndxVideoSize As String = cmbResolution.SelectedItem.ToString  '- selected Item
        ' Wrapping the text in "±" gives getInfoS a start and end marker, so "720 x 480" yields
        ' "720" and "480". Text such as "Custom Resolution" is not numeric, so Resolution keeps
        ' its last value.
        Dim wdth As String = getInfoS("±" & cmbResolution.Text, "±", "x").Trim
        'strings here terminate with a blank space so trim them
        Dim hgt As String = getInfoS(cmbResolution.Text & "±", "x", "±").Trim

        If IsNumeric(wdth) AndAlso IsNumeric(hgt) Then Resolution = New Size(CInt(wdth), CInt(hgt))

        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, _
                frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                Select Case cmbResolution.Text
                    ' The 352-wide sizes always use 4:3, so the ratio is locked for them.
                    Case "352 x 480", "352 x 240", "352 x 576", "352 x 288"
                        cmbAspectRatio.SelectedItem = "4:3"
                        cmbAspectRatio.Enabled = False
                    Case Else
                        cmbAspectRatio.Enabled = True
                End Select

                If selIndxVideoSize = "Custom Resolution" Then
                    chkKeepDAR.Enabled = False
                Else
                    chkKeepDAR.Enabled = True
                End If
            Case Else
        End Select

        Select Case ActivePresetIndex
            ' These presets set CustResEnabled themselves when picked, so it is left alone here.
            Case frameJobType.N_OutputPlgn, frameJobType.O_DvdDir

            Case Else
                Select Case selIndxVideoSize
                    Case "No Change", "Custom Resolution"
                        CustResEnabled = True
                    Case Else
                        CustResEnabled = False
                End Select
        End Select

        txtSequenceUpdate()
    End Sub

    Private Sub cropCloneTop_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            nud.Select(0, nud.ToString.Length)
        End If
    End Sub

    Private Sub ShowGuiDvdauthor(ByVal sender As Object, ByVal e As EventArgs) Handles GUIForDvdauthorToolStripMenuItem.Click
        Dim dvdAuthor As New frmDvdAuthor
        dvdAuthor.StartPosition = FormStartPosition.CenterParent
        dvdAuthor.ShowDialog(Me)
    End Sub

#Region "Show Files types"
    Private Sub ShowFiletypes(ByVal sender As Object, ByVal e As EventArgs)
        Dim frmFiles As New frmFiles
        Dim btn As Button = DirectCast(frmFiles.Controls("cmdOK"), Button)
        Dim lb As CheckedListBox = frmFiles.chkLstBx

        ' Handlers are attached before ShowDialog because Load fires during it, and frm_load fills
        ' the list.
        AddHandler btn.Click, AddressOf btnOk_Clicked

        AddHandler lb.SelectedIndexChanged, AddressOf chkLstBx_SelectedIndexChanged
        AddHandler lb.ItemCheck, AddressOf chkLstBx_ItemChecked
        AddHandler frmFiles.Load, AddressOf frm_load

        With frmFiles
            .StartPosition = FormStartPosition.Manual

            Dim CtrlBounds() As Rectangle = {.Bounds, grpSetting.Bounds}

            .Location = Me.PointToScreen(New Point(GetCenter(CtrlBounds), GetMiddle(CtrlBounds)))
            .ShowIcon = True
            .ShowInTaskbar = False
            .ShowDialog(Me)
        End With
    End Sub
    Private Sub frm_load(ByVal sender As Object, ByVal e As EventArgs)
        Dim frm As Form = DirectCast(sender, Form)
        Dim lb As CheckedListBox = DirectCast(frm.Controls("chkLstBx"), CheckedListBox)
        ' The Byte counter allows 1 to 256 entries in postDeleteFiles, and postDeleteFilesChecked
        ' must be at least as long.
        For i As Byte = 0 To CByte(postDeleteFiles.Count - 1)
            lb.Items.Add(postDeleteFiles(i), postDeleteFilesChecked(i))
        Next
    End Sub

    Private Sub btnOk_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)
        ' The button must sit directly on the form. Inside a panel its Parent would not be a Form
        ' and the cast would throw.
        Dim frm As Form = DirectCast(btn.Parent, Form)

        SaveFileChecked()
        frm.Close()
    End Sub

    Private Sub chkLstBx_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim clb As CheckedListBox = DirectCast(sender, CheckedListBox)
        If clb.SelectedIndex < 0 Then Exit Sub
        Dim frm As Form = DirectCast(clb.Parent, Form)
        Dim lbl As Label = DirectCast(frm.Controls("lblFileDesc"), Label)
        ' postDeleteFilesDesc is read by list index, so it must follow the same order as
        ' postDeleteFiles.
        lbl.Text = postDeleteFilesDesc(clb.SelectedIndex)

    End Sub

    Private Sub chkLstBx_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckEventArgs)
        ' ItemCheck fires before the check state changes, so NewValue is the state to store.
        ' Indeterminate also converts to True.
        postDeleteFilesChecked(e.Index) = CType(e.NewValue, Boolean)
    End Sub
#End Region


    Private Sub lblDuration_Move(ByVal sender As Object, ByVal e As EventArgs) Handles lblDuration.Move
        If lblDuration.Text.Length <= 0 Then Exit Sub
        ' Aligns lblTimeLeft to lblDuration's right edge: Left 100, Width 80 and a 30-wide
        ' lblTimeLeft give Left 150, so both end at 180.
        lblTimeLeft.Left = lblDuration.Left + (lblDuration.Width - lblTimeLeft.Width)
    End Sub

    Private Sub MainFrm_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Panel1.BackColor = Me.BackColor
    End Sub

    Private Sub textBoxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim handled As Boolean = True
        Dim AllowKey As Boolean = False
        If sender.Equals(txtFrameRate) Then
            Select Case e.KeyChar
                ' Handled stays False, so Backspace always goes through.
                Case ControlChars.Back
                    e.Handled = AllowKey
                Case "."c  'only one decimal point is allowed
                    ' A second point is blocked unless two or more characters are selected, in
                    ' which case "." may be typed over the selection.
                    If txtFrameRate.Text.Contains(".") And txtFrameRate.SelectionLength <= 1 Then
                        e.Handled = handled
                        Beep()
                    End If
                Case Else
                    If Char.IsNumber(e.KeyChar) = False Then
                        e.Handled = handled
                        Beep()
                    End If
            End Select
        ElseIf sender.Equals(txtClipDuration) Then
            ' Clip duration text is not filtered at all.
            Exit Sub
        Else
            Select Case e.KeyChar
                Case ControlChars.Back
                    e.Handled = AllowKey
                Case Else
                    If Char.IsNumber(e.KeyChar) = False Then
                        e.Handled = handled
                        Beep()
                    End If
            End Select
        End If
    End Sub

    Private Sub txtFrameRate_Validated(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs only after Validating passed, so the error icon clears only on a valid value.
        EP1.Clear()
    End Sub

    Private Sub txtFrameRate_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
        Dim txtbx As TextBox = DirectCast(sender, TextBox)
        If IsNumeric(txtbx.Text) = False Then
        Else
            ' Empty or non-numeric text and values below 1 all land on the error. e.Cancel keeps
            ' focus in the box until the value is fixed.
            If CDbl(txtbx.Text) < 1 Then GoTo ErrorToAutoCalc
            Exit Sub
        End If
ErrorToAutoCalc:
        e.Cancel = True
        Beep()
        EP1.SetError(txtbx, "Incorrect Value")

    End Sub

    Private Sub chkDuration_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        txtClipDuration.Enabled = chkDuration.Checked
    End Sub

#Region "Crop  Calculation 1 - _AutoCalcFrameSize - Width, Height"
    Private Function getCropPadResize(Optional ByVal AutoCalcFrameSize As Boolean = False, _
        Optional ByVal fDAR As Double = 0, Optional ByVal sDAR As Double = 0, _
        Optional ByVal TypeOfJob As frameJobType = frameJobType.P_None) As String

        ' The auto path ignores the crop and pad controls. An fDAR of 0 lets getNewFrameSize use
        ' the frame's own shape.
        If AutoCalcFrameSize Then
            Return getNewFrameSize(fDAR, sDAR, TypeOfJob)

        Else

            ' The string is the crop part, then "-s" with the size and one space, then the pad
            ' part, in that order.
            Dim target As String = "-s " & Me(True)
            Dim result As String

            result = ""

            result &= CropString()

            result &= target & Space(1)


            result &= PadString()
            Return result
        End If

    End Function
#End Region

#Region "     Calculation 2 - Old Global System  "
    Public Function getNewFrameSize(ByVal OutputDAR As Double, ByVal SourceDAR As Double, _
                Optional ByVal TypeOfJob As frameJobType = frameJobType.P_None) As String

        Dim s2 As String = " -padtop " & 0 & _
                    " -padbottom " & 0

        Try

            ' An OutputDAR of 0 means the frame's own shape, so 720x480 gives 1.5 and the picture
            ' height then scales by 1.5 / SourceDAR.
            If OutputDAR = 0 Then OutputDAR = Resolution.Width / Resolution.Height

            Dim constFrameWidth As Integer = Resolution.Width
            Dim constFrameHeight As Integer
            Dim newHeight As Integer
            Dim newPadHeight As Integer
            'divide result of constFrameWidth by  sourceDar=  new Height

            If TypeOfJob = frameJobType.K_GIF Then
                ' Only this branch leaves constFrameHeight and newPadHeight at 0, so the half pad
                ' starts at 0 and Case 0 normally returns just the size.
                newHeight = CInt(constFrameWidth / SourceDAR)
                If IsOddNumber(newHeight) Then newHeight -= 1
            Else
                constFrameHeight = Resolution.Height

                '- X:Y=W:H       Or    W = X * (H / Y)
                Dim newHopefulHeight As Double
                ' newHeight works out to H * OutputDAR / SourceDAR. With 720x480, OutputDAR 4/3
                ' and SourceDAR 16/9 it is 480 * 1.333 / 1.778 = 360, which leaves a pad of 120,
                ' or 60 per side.
                newHopefulHeight = constFrameHeight * OutputDAR / constFrameWidth

                newHeight = CInt(newHopefulHeight * constFrameWidth / SourceDAR)
                newPadHeight = constFrameHeight - newHeight
            End If

            Dim newPadHeightHalfed As Double
            newPadHeightHalfed = newPadHeight / 2

            ' Shrinks the picture one line at a time while IsOddNumber holds for the half pad,
            ' recomputing the pad from the full frame height each time.
            Do While IsOddNumber(newPadHeightHalfed)
                newHeight -= 1
                newPadHeight = constFrameHeight - newHeight
                newPadHeightHalfed = newPadHeight / 2
            Loop

            Dim strOutputSize As String = String.Format("-s {0}x{1}", constFrameWidth, newHeight)
            Dim lower As String = ""
            Dim upper As String = ""
            Dim pad As String = ""

            ' A negative half means the picture is taller than the frame, so the difference is
            ' cropped instead of padded. Math.Abs below turns it into a positive amount.
            Select Case newPadHeightHalfed
                Case Is < 0
                    lower = "-croptop"
                    upper = "-cropbottom"
                Case Is > 0
                    lower = "-padtop"
                    upper = "-padbottom"
                Case 0
                    Return strOutputSize
            End Select

            ' With the example above this builds "-s 720x360 -padtop 60 -padbottom 60". {1} is
            ' used twice so both sides get the same amount.
            pad = String.Format("{0} {2} {1} {3} {1}", strOutputSize, Math.Abs(CInt(newPadHeightHalfed)), lower, upper)

            Return pad
        Catch ex As Exception
            ErrorLogger(ex, "")
            Return s2
        End Try
    End Function
#End Region

    Private Sub chkCrop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)
        Select Case chk.Name
            Case chkCrop.Name
                grpCrop.Enabled = chk.Checked
            Case chkPad.Name
                grpPad.Enabled = chk.Checked
        End Select

        txtSequenceUpdate()
    End Sub

    Private Sub txtSequenceUpdate()
        txtSequence.Text = getCropPadResize()
    End Sub

    Private Sub ClearAdd(ByVal currBox As ComboBox, ByVal nextBox As ComboBox)
        nextBox.Items.Clear()
        For Each cb As Object In currBox.Items
            ' currBox must have a selected item, and nextBox gets every other item.
            If Not (currBox.SelectedItem.Equals(cb)) Then nextBox.Items.Add(cb)
        Next
        ' nextBox is only ever enabled here, never disabled.
        If currBox.Items.Count >= 2 Then nextBox.Enabled = True
    End Sub

    Private Sub txtCustWidth_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        If cmbResolution.Text = "Custom Resolution" Or cmbResolution.SelectedIndex = 0 Then
            txtSequenceUpdate()
        End If
    End Sub


    Private Sub hlCrop_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Dim hlc As LinkLabel = DirectCast(sender, LinkLabel)

        tabCtrlSettings.SelectTab(tpaVideoB)
        Select Case hlc.Name
            Case hlCrop.Name
                chkCrop.Checked = True
            Case hlPad.Name
                chkPad.Checked = True
        End Select
    End Sub

    Private Sub chkKeepDAR_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Select Case chkKeepDAR.Checked
            Case False
                ' btnShowCropPad is left as it is when the page is re-enabled.
                SetTabPageCtrlState(tpaVideoB, State.Enable, New Control() {btnShowCropPad})
            Case True
                SetTabPageCtrlState(tpaVideoB, State.Disable)
        End Select
        ' The page-wide Enabled change also reaches the crop and pad groups if they sit on
        ' tpaVideoB. This brings them back in line with their check boxes.
        updateCropPabGrps()
    End Sub
    Private Sub updateCropPabGrps()
        ' The check boxes are passed as sender because the handler picks the group by the sender's
        ' Name; e is not used.
        chkCrop_CheckedChanged(chkCrop, Nothing)
        chkCrop_CheckedChanged(chkPad, Nothing)
    End Sub

    Private Sub SetFileAssocationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tsmi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' DialogResult and MsgBoxResult share numeric values, so the cast keeps Yes and No
        ' comparable.
        Dim mbx As MsgBoxResult = CType(MessageBox.Show(My.Resources.faMsg, tsmi.Text & " File Assocation", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question), MsgBoxResult)

        If mbx = MsgBoxResult.No Then Exit Sub

        Select Case tsmi.Name
            Case SetFileAssocationTsmi.Name
                Dim fa As New FileAssocation(".kdp", "Kiss Project File", _
                My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe", _
                WrtProjIcon2Disk, False)

            Case DeleteFileAssocationTsmi.Name
                Dim fa As New FileAssocation(".kdp", "", "", "", True)
        End Select
    End Sub

    Private Sub addToScript_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
        ' "Scripts\" is relative to the current directory. If that folder is missing, GetFiles
        ' throws a DirectoryNotFoundException.
        Dim avsFiles() As String = Directory.GetFiles("Scripts\", "*.avs", System.IO.SearchOption.TopDirectoryOnly)

        ' The list is rebuilt on every opening so templates added or removed on disk show up.
        mnuAddToScript.DropDownItems.Clear()

        Select Case avsFiles.Length
            Case Is = 0
                ' A placeholder keeps the drop-down from opening empty.
                mnuAddToScript.DropDownItems.Add(SpaceHolder)
            Case Is >= 1
                For Each fl As String In avsFiles
                    mnuAddToScript.DropDownItems.Add(Path.GetFileName(fl), Nothing, New EventHandler(AddressOf addToScriptDropDownItems_Click))
                Next
        End Select
    End Sub

    Private Sub addToScriptDropDownItems_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim tsmi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim tmpDir As String = GetAppTempDir(tempDirType.SavedToMySettings)

        For Each lvi As ListViewItem In lstFileNames.SelectedItems
            ' Sources that are already scripts are skipped. EndsWith here is case-sensitive, so
            ' ".AVS" is not caught.
            If Not lvi.SubItems(1).Text.EndsWith(".avs") Then
                Dim sourceFilePath As String = Path.GetFullPath(lvi.SubItems(1).Text)
                ' tsmi.Text is the template's file name as added by addToScript_DropDownOpening.
                Dim templatePath As String = Path.GetFullPath("Scripts\" & tsmi.Text)
                Dim templateStr As String = ReadFile(templatePath)

                ' Every "%SourceFile%" in the template becomes the quoted full source path.
                Dim SourceFileStr As String = templateStr.Replace("%SourceFile%", addQuotes(sourceFilePath))

                Dim scriptFileName As String = Path.GetFileName(changeFileExt(sourceFilePath, ".avs"))
                Dim scriptpath As String = Path.GetFullPath(tmpDir & "\" & scriptFileName)

                WriteFile(scriptpath, SourceFileStr)
                ItemsAdder(scriptFileName, scriptpath)
            End If
        Next
        EndWait(Nothing)
    End Sub

    Private Sub saveScriptsTsmi_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim TempFilesWin As New TempFilesWindow
        TempFilesWin.StartPosition = FormStartPosition.CenterParent
        TempFilesWin.ShowDialog(Me)
    End Sub

    Private Sub NewProjectTsmi_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each ctrl As Control In grpOutput.Controls
            ' Removing the grid raises grpOutput.ControlRemoved, which unhooks DG1's handlers
            ' before AddNewProject runs.
            If TypeOf ctrl Is DataGridView Then grpOutput.Controls.Remove(ctrl)
        Next

        AddNewProject(ProjectType.UserAddNew, "")
    End Sub

    Private Sub grpOutput_Conrol_Project_Removed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles grpOutput.ControlRemoved
        If TypeOf e.Control Is DataGridView Then
            ' DG1 is pointed at the removed grid so DG1_RemoveHandlers detaches from that
            ' instance.
            DG1 = DirectCast(e.Control, DataGridView)
            DG1_RemoveHandlers()
        End If
    End Sub
End Class
End Namespace
