' Keeps the main form's frame-size, crop and pad controls in step and turns them into an encoder
' option string such as "-s 720x360 -padtop 60 -padbottom 60". Most handlers end in
' txtSequenceUpdate, which rebuilds txtSequence through getCropPadResize; getNewFrameSize computes
' a size from display aspect ratios instead. The same partial class also lends controls to modal
' dialogs (the crop/pad window, the preset form and the file-type list) and takes them back after
' ShowDialog returns. It also handles project grids placed in grpOutput, script templates and
' file-association menu items. Shared state includes Resolution, DG1 and the parallel
' postDeleteFiles lists.
Imports Microsoft.Win32
Imports System.Xml.XPath
Imports System.Management
Imports System.ComponentModel

Namespace Encode_It
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Sizable,Paddable and Resizable Resoltions"

    ''' <summary>
    ''' Reacts to a new resolution choice by updating Resolution, the aspect-ratio and keep-DAR
    ''' controls, and CustResEnabled, then refreshing the sequence text.
    ''' </summary>
    Private Sub cmbResolution_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbResolution.SelectedIndexChanged
        ' Mono clears the selection, and raises this, when SelectedItem is set to an item not listed.
        If cmbResolution.SelectedItem Is Nothing Then Exit Sub
        Dim selItem As String = cmbResolution.SelectedItem.ToString
        Dim indexJob As frameJobType
        Dim caseSwitch As String
        Dim Width As String = ""
        Dim Height As String = ""
        If Not cmbResolution.Text = "Custom Resolution" Then
            ' Width and Height stay empty for "Custom Resolution", so the IsNumeric test below
            ' leaves Resolution unchanged in that case; '±' gives getInfoS a marker on the side of
            ' the text that has none.
            Width = Methods.getInfoS("±" & cmbResolution.Text, "±", "x").Trim
            Height = Methods.getInfoS(cmbResolution.Text & "±", "x", "±").Trim
        End If
        indexJob = ActivePresetIndex
        If IsNumeric(Width) AndAlso IsNumeric(Height) Then
            Resolution = New Size(CInt(Width), CInt(Height))
        End If
        Select Case indexJob
            ' For these four jobs, the 352-wide entries force and lock a 4:3 aspect ratio, and
            ' keep-DAR is only offered for a listed size.
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                caseSwitch = cmbResolution.Text
                Select Case caseSwitch
                    Case "352 x 480", "352 x 240", "352 x 576", "352 x 288"
                        cmbAspectRatio.SelectedItem = "4:3"
                        cmbAspectRatio.Enabled = False
                    Case Else
                        cmbAspectRatio.Enabled = True
                End Select
                If selItem = "Custom Resolution" Then
                    chkKeepDAR.Enabled = False
                Else
                    chkKeepDAR.Enabled = True
                End If
        End Select

        Select Case indexJob
            ' These two jobs leave CustResEnabled as it was; every other job turns the custom
            ' width/height entry on only for "No Change" and "Custom Resolution".
            Case frameJobType.Q_Demutiplex, frameJobType.R_AdScan
            Case Else
                caseSwitch = selItem
                Select Case caseSwitch
                    Case "No Change", "Custom Resolution"
                        CustResEnabled = True
                    Case Else
                        CustResEnabled = False
                End Select
        End Select

        txtSequenceUpdate()   ' shows string with size image changed
    End Sub

    ''' <summary>
    ''' On a left click, selects from the start of the box for as many characters as n.ToString has.
    ''' </summary>
    Private Sub cropCloneTop_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim n As NumericUpDown = CType(sender, NumericUpDown)
        If e.Button = MouseButtons.Left Then
            n.Select(0, n.ToString.Length)
        End If
    End Sub

    Private Sub ShowGuiDvdauthor(ByVal sender As Object, ByVal e As System.EventArgs) Handles GUIForDvdauthorToolStripMenuItem.Click
        Dim frm As New frmDvdAuthor
        With frm
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>
    ''' Opens the file-type list, wiring the handlers below to the new form's controls so its
    ''' contents come from and go back to postDeleteFiles, postDeleteFilesChecked and
    ''' postDeleteFilesDesc, which are indexed by the same position.
    ''' </summary>
    Private Sub ShowFiletypes(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frm As New frmFiles
        Dim btnOk As Button = CType(frm.Controls("cmdOK"), Button)
        Dim chklstbx As CheckedListBox = frm.chkLstBx
        AddHandler btnOk.Click, AddressOf btnOk_Clicked
        AddHandler chklstbx.SelectedIndexChanged, AddressOf chkLstBx_SelectedIndexChanged
        AddHandler chklstbx.ItemCheck, AddressOf chkLstBx_ItemChecked
        AddHandler frm.Load, AddressOf frm_load

        With frm
            .StartPosition = FormStartPosition.CenterParent
            .ShowIcon = True
            .ShowInTaskbar = False
            .ShowDialog(Me)
        End With
    End Sub

    Private Sub frm_load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmChild As Form = CType(sender, Form)
        Dim chkBox As CheckedListBox = CType(frmChild.Controls("chkLstBx"), CheckedListBox)
        ' The counter is a Byte, so positions stay within 0 to 255.
        For x As Byte = 0 To postDeleteFiles.Count - 1
            chkBox.Items.Add(postDeleteFiles(x), postDeleteFilesChecked(x))
        Next
    End Sub

    ''' <summary>
    ''' Saves the check states gathered by chkLstBx_ItemChecked before closing the child form.
    ''' </summary>
    Private Sub btnOk_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        Dim frmChild As Form = CType(btn.Parent, Form)
        SaveFileChecked()
        frmChild.Close()
    End Sub

    Private Sub chkLstBx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim chkBox As CheckedListBox = CType(sender, CheckedListBox)
        If chkBox.SelectedIndex < 0 Then Exit Sub
        Dim frmChild As Form = CType(chkBox.Parent, Form)
        Dim lblName As Label = CType(frmChild.Controls("lblFileDesc"), Label)
        lblName.Text = postDeleteFilesDesc(chkBox.SelectedIndex)
    End Sub

    Private Sub chkLstBx_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        ' ItemCheck fires before the box changes, so NewValue is the state being set; any
        ' CheckState other than Unchecked converts to True.
        postDeleteFilesChecked(e.Index) = CBool(e.NewValue)
    End Sub


    ''' <summary>
    ''' Right-aligns lblTimeLeft with lblDuration: with Left 100, Width 80 and a 30-wide
    ''' lblTimeLeft, Left becomes 150 and both right edges sit at 180.
    ''' </summary>
    Private Sub lblDuration_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDuration.Move
        If lblDuration.Text.Length > 0 Then
            lblTimeLeft.Left = lblDuration.Left + (lblDuration.Width - lblTimeLeft.Width)
        End If
    End Sub


#Region "Trim, Crop,Pad"

    ''' <summary>
    ''' Setting e.Handled to True discards the key. Backspace always passes, txtClipDuration is not
    ''' filtered, the frame rate also takes one '.', and the other boxes take only Char.IsNumber
    ''' characters.
    ''' </summary>
    Private Sub textBoxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFrameRate.KeyPress, txtCustHeight.KeyPress, txtCustWidth.KeyPress, txtClipDuration.KeyPress, txtAsync.KeyPress
        Dim handleKeyPress As Boolean = True
        Dim passKeyPress As Boolean = False
        Dim txtBox As TextBox

        If sender.Equals(txtFrameRate) Then
            txtBox = CType(sender, TextBox)
            Select Case e.KeyChar
                Case Microsoft.VisualBasic.ChrW(Keys.Back)
                    e.Handled = passKeyPress
                Case "."c
                    ' A second '.' is refused unless more than one character is selected, since
                    ' typing over such a selection may replace the existing dot.
                    If txtBox.Text.Contains(".") And txtBox.SelectionLength <= 1 Then
                        e.Handled = handleKeyPress
                        Beep()
                    End If
                Case Else
                    If Not Char.IsNumber(e.KeyChar) Then
                        e.Handled = handleKeyPress
                        Beep()
                    End If
            End Select
        ElseIf sender.Equals(txtClipDuration) Then
            Exit Sub
        Else
            Select Case e.KeyChar
                Case Microsoft.VisualBasic.ChrW(Keys.Back)
                    e.Handled = passKeyPress
                Case Else
                    If Not Char.IsNumber(e.KeyChar) Then
                        e.Handled = handleKeyPress
                        Beep()
                    End If
            End Select
        End If
    End Sub

    Private Sub txtFrameRate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrameRate.Validated
        EP1.Clear()
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the box until it holds a number of at least 1;
    ''' txtFrameRate_Validated clears the error icon once validation passes.
    ''' </summary>
    Private Sub txtFrameRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFrameRate.Validating
        Dim incorrectEntered As Boolean = False
        Dim txtBox As TextBox = CType(sender, TextBox)
        If Not IsNumeric(txtBox.Text) OrElse CDbl(txtBox.Text) < 1 Then
            incorrectEntered = True
        End If

        If incorrectEntered Then
            e.Cancel = True
            Beep()
            EP1.SetError(txtBox, "Incorrect Value")
        End If
    End Sub

    Private Sub chkDuration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDuration.CheckedChanged
        txtClipDuration.Enabled = chkDuration.Checked
    End Sub

    ''' <summary>
    ''' Without auto-calculation this joins CropString, the current resolution and PadString as
    ''' crop, " -s WxH ", pad; with it, the aspect-ratio calculation below is used.
    ''' </summary>
    Private Function getCropPadResize(Optional ByVal AutoCalcFrameSize As Boolean = False, Optional ByVal fDAR As Double = 0, Optional ByVal sDAR As Double = 0, Optional ByVal TypeOfJob As frameJobType = frameJobType.S_None) As String
        If AutoCalcFrameSize Then
            Return getNewFrameSize(fDAR, sDAR, TypeOfJob)
        End If
        Dim ResToString As String = "-s " & ResolutionToString(True)
        Dim Sequence As String = ""
        Sequence &= CropString()
        Sequence &= Space(1) & ResToString & Space(1)
        Sequence &= PadString()
        Return Sequence
    End Function

    ''' <summary>
    ''' Example with Resolution 720x480, OutputDAR 0 and SourceDAR 2: OutputDAR becomes 1.5, part =
    ''' 480*1.5/720 = 1, newH = 720/2 = 360, changeHeight = 120, and HalfNewH = 60. If IsOddNumber
    ''' reports 60 as even, the loop is skipped and the result is "-s 720x360 -padtop 60 -padbottom
    ''' 60".
    ''' </summary>
    Public Function getNewFrameSize(ByVal OutputDAR As Double, ByVal SourceDAR As Double, Optional ByVal TypeOfJob As frameJobType = frameJobType.S_None) As String
        Dim NOPAD As String = " -padtop " & CStr(0) & " -padbottom " & CStr(0)
        Try
            ' A zero OutputDAR falls back to the current frame's own width-to-height ratio.
            If OutputDAR = 0 Then OutputDAR = Resolution.Width / Resolution.Height
            Dim newH, newW As Integer
            newW = Resolution.Width
            Dim origH As Integer
            Dim part As Double
            Dim changeHeight As Integer
            Dim p As String
            Select Case TypeOfJob
                Case frameJobType.N_GIF
                    ' The GIF branch never sets origH or changeHeight, so HalfNewH is 0 there and
                    ' the Select below returns just the "-s" option.
                    newH = newW / SourceDAR
                    If IsOddNumber(newH) Then newH -= 1
                Case Else
                    origH = Resolution.Height
                    part = (origH * OutputDAR) / newW
                    ' Assigning the Double to an Integer rounds it; a SourceDAR of 0 yields
                    ' infinity, whose conversion throws and lands in the Catch, returning NOPAD.
                    newH = (part * newW) / SourceDAR
                    changeHeight = origH - newH
            End Select
            Dim HalfNewH As Double = changeHeight / 2
            ' Each pass lowers newH by one, moving the half-difference by 0.5, until IsOddNumber
            ' no longer reports the half as odd, so top and bottom get equal amounts.
            While IsOddNumber(HalfNewH)
                newH -= 1
                changeHeight = origH - newH
                HalfNewH = changeHeight / 2
            End While
            ' s argument passed to CaldeLinSettingsString
            p = String.Format("-s {0}x{1}", newW, newH)
            Dim topOption, bottomOption, pResult As String
            topOption = ""
            bottomOption = ""
            pResult = ""
            ' A negative half means the new height is taller than the frame, so the difference is
            ' cropped; a positive half is added as padding. Both take the absolute value.
            Select Case HalfNewH
                Case Is < 0
                    topOption = "-croptop"
                    bottomOption = "-cropbottom"
                Case Is > 0
                    topOption = "-padtop"
                    bottomOption = "-padbottom"
                Case 0
                    Return p
            End Select
            pResult = String.Format("{0} {2} {1} {3} {1}", p, Math.Abs(CInt(HalfNewH)), topOption, bottomOption)
            Return pResult
        Catch ex As Exception
            Methods.ErrorLogger(ex, "")
            Return NOPAD
        End Try
    End Function

    ''' <summary>
    ''' Both crop and pad check boxes share this handler; the sender's name picks which group box
    ''' follows its check state.
    ''' </summary>
    Private Sub chkCrop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCrop.CheckedChanged, chkPad.CheckedChanged
        Dim chkBx As CheckBox = CType(sender, CheckBox)
        Select Case chkBx.Name
            Case chkCrop.Name
                grpCrop.Enabled = chkBx.Checked
            Case chkPad.Name
                grpPad.Enabled = chkBx.Checked
        End Select
        txtSequenceUpdate()
    End Sub

    Private Sub txtSequenceUpdate()
        txtSequence.Text = getCropPadResize()
    End Sub

    ''' <summary>
    ''' Fills nextBox with every item of currBox except its selected one, and enables nextBox once
    ''' currBox has two or more items; it never disables it.
    ''' </summary>
    Private Sub ClearAdd(ByVal currBox As ComboBox, ByVal nextBox As ComboBox)
        nextBox.Items.Clear()
        Dim item As Object
        For Each item In currBox.Items
            If Not currBox.SelectedItem.Equals(item) Then nextBox.Items.Add(item)
        Next
        If currBox.Items.Count >= 2 Then nextBox.Enabled = True
    End Sub


    Private Sub txtCustWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustHeight.TextChanged, txtCustWidth.TextChanged
        Dim wExpanded As Boolean = False
        ' The sequence text only follows the width and height boxes while the custom entry or the
        ' first list item is chosen.
        If cmbResolution.Text = "Custom Resolution" Or cmbResolution.SelectedIndex = 0 Then wExpanded = True
        If wExpanded Then txtSequenceUpdate()
    End Sub
#End Region

    ''' <summary>
    ''' Checked disables the video tab page's controls; unchecked enables them, passing
    ''' btnShowCropPad in the control list. updateCropPabGrps then puts the crop and pad groups back
    ''' in line with their check boxes after the bulk state change.
    ''' </summary>
    Private Sub chkKeepDAR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepDAR.CheckedChanged
        Const checkMark As Boolean = True
        Dim enableKeepDarCtrls As Boolean = chkKeepDAR.Checked
        ' Do not change standard order of cases.....changed around
        Select Case enableKeepDarCtrls
            Case False
                SetTabPageCtrlState(tpaVideoB, MainFrm.State.Enable, New Control() {btnShowCropPad})
            Case checkMark
                SetTabPageCtrlState(tpaVideoB, MainFrm.State.Disable, Nothing)
        End Select
        updateCropPabGrps()
    End Sub

    Private Sub updateCropPabGrps()
        chkCrop_CheckedChanged(chkCrop, Nothing)
        chkCrop_CheckedChanged(chkPad, Nothing)
    End Sub

    ''' <summary>
    ''' Set and delete share this handler; after a Yes answer, the menu item's name picks which
    ''' FileAssocation is built. Only the constructor's work is used, and the object is then
    ''' dropped.
    ''' </summary>
    Private Sub SetFileAssocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetFileAssocationTsmi.Click, DeleteFileAssocationTsmi.Click
        Dim assocMsg As DialogResult
        Dim requestTsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim msg As String = My.Resources.faMsg
        assocMsg = MessageBox.Show(msg, requestTsmi.Text & " File Association", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If assocMsg = DialogResult.No Then
            Exit Sub
        End If
        Select Case requestTsmi.Name
            Case SetFileAssocationTsmi.Name
                Dim pathToExe As String = Methods.CurDir(My.Application.Info.AssemblyName & ".exe")
                Dim cleanThat As New FileAssocation(".kdp", "Kiss Project File", pathToExe, WrtProjIcon2Disk, False)
                cleanThat = Nothing
            Case DeleteFileAssocationTsmi.Name
                Dim cleanThat As New FileAssocation(".kdp", "", "", "", True)
                cleanThat = Nothing
        End Select
    End Sub

    Private Sub addToScript_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddToScript.MouseHover
        ' The list is rebuilt on every hover from the .avs files directly in the Scripts folder,
        ' relative to the current directory; SpaceHolder stands in when there are none.
        Dim pathScripts As String() = IO.Directory.GetFiles("Scripts\", "*.avs", IO.SearchOption.TopDirectoryOnly)
        Dim x As Integer = pathScripts.Length
        Dim scriptFile As String

        mnuAddToScript.DropDownItems.Clear()
        Select Case x
            Case 0
                mnuAddToScript.DropDownItems.Add(SpaceHolder)
            Case Is >= 1
                For Each scriptFile In pathScripts
                    mnuAddToScript.DropDownItems.Add(IO.Path.GetFileName(scriptFile), Nothing, AddressOf addToScriptDropDownItems_Click)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' For each selected file that is not already a script, the chosen template's %SourceFile% is
    ''' replaced with the quoted full path. The result is written into the temp directory as the
    ''' source's name with .avs and added to the list; for example, clip.mpg becomes clip.avs there.
    ''' Sources with the same base name write to the same file.
    ''' </summary>
    Private Sub addToScriptDropDownItems_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnuMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim directoryPath As String = Methods.GetTempDirectory(TempDirType.UserDefined, True)
        Dim newFile, scriptFileName As String
        Dim srcFullPath As String
        Dim readTextFile As String
        Dim details As String
        Dim currItem As ListViewItem
        For Each currItem In LstFileNames.SelectedItems
            If currItem.SubItems(1).Text.EndsWith(".avs") Then Continue For
            srcFullPath = IO.Path.GetFullPath(currItem.SubItems(1).Text)
            newFile = IO.Path.GetFullPath("Scripts\" & mnuMenuItem.Text)
            readTextFile = ReadFile(newFile)
            details = readTextFile.Replace("%SourceFile%", addQuotes(srcFullPath))
            scriptFileName = IO.Path.GetFileName(changeFileExt(srcFullPath, ".avs"))
            newFile = IO.Path.GetFullPath(directoryPath & "\" & scriptFileName)
            WriteFile(newFile, details)
            ItemsAdder(scriptFileName, newFile)
        Next
        EndWait()
    End Sub

    Private Sub saveScriptsTsmi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveTempFilesTsmi.Click
        Dim frm As New Settings
        With frm
            .StartPosition = FormStartPosition.CenterParent
            ' The handler is attached only while this settings dialog is open and removed once
            ' ShowDialog returns.
            AddHandler .btnShowFileTypes.Click, AddressOf ShowFiletypes
            .ShowDialog(Me)
            RemoveHandler .btnShowFileTypes.Click, AddressOf ShowFiletypes
        End With
        ' Playing and editing follow the paths the dialog saved, which closing the window writes back.
        MediaPlayer = My.Settings.sFilePlayer
        ScriptEditor = My.Settings.sScriptEditor
    End Sub

#End Region

    Private Sub NewProjectTsmi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewProjectTsmi.Click
        Dim frmController As Control
        ' The controls are copied to an array first because removing them from grpOutput.Controls
        ' while looping over it would change the collection being walked. Each removal raises
        ' ControlRemoved, which detaches the grid's handlers.
        Dim ctrlsCopy(grpOutput.Controls.Count - 1) As Control
        grpOutput.Controls.CopyTo(ctrlsCopy, 0)
        For Each frmController In ctrlsCopy
            If TypeOf frmController Is DataGridView Then
                grpOutput.Controls.Remove(frmController)
            End If
        Next
        AddNewProject(ProjectType.UserAddNew, "")
    End Sub

    Private Sub grpOutput_Conrol_Project_Removed(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles grpOutput.ControlRemoved
        ' Just in case other control added anywhere
        If TypeOf e.Control Is DataGridView Then
            DG1 = DirectCast(e.Control, DataGridView)
            DG1_RemoveHandlers()
        End If
    End Sub

    ''' <summary>
    ''' A grid entering grpOutput becomes DG1: it gets its handlers and size, and columns named in
    ''' the saved hidden-column list are hidden.
    ''' </summary>
    Private Sub grpOutput_Conrol_Project_Added(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles grpOutput.ControlAdded
        If TypeOf e.Control Is DataGridView Then
            UpdateTitle(ActiveProjectName & " - " & ActivePreset)

            DG1 = DirectCast(e.Control, DataGridView)
            DG1_AddHandlers()
            SetDgvSize(DG1)
            Dim itmCol As DataGridViewColumn
            For Each itmCol In DG1.Columns
                If SavedHiddenColsLst(True).Contains(itmCol.Name) Then
                    itmCol.Visible = False
                End If
            Next

        End If
    End Sub

    Private Sub tsBtnRemovePrj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRemovePrj.Click

        Dim itemCount As Integer = tsmiProjects.DropDownItems.Count

        ' At least two project items must exist. The active item and the grid kept in its Tag are
        ' removed, and then the item at itemCount - 2 is activated; after the removal that is the
        ' last remaining item, e.g. index 1 when three became two.
        If itemCount >= 2 Then
            tsmiProjects.DropDownItems.Remove(ActivePrjTsmi)
            grpOutput.Controls.Remove(CType(ActivePrjTsmi.Tag, DataGridView))
            Methods.ProjectItemClicked(tsmiProjects.DropDownItems(itemCount - 2), Nothing)
        End If
    End Sub

    Private Sub helpCtrl_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCopyTs.MouseHover, txtAsync.MouseHover, txtOffset.MouseHover
        ' Shows the hovered control's Tag text in the ToolTipText control; these controls are
        ' expected to carry a Tag.
        ToolTipText.Text = CType(sender, Control).Tag.ToString
    End Sub

    Private Sub tsmiEditCoomskip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEditCoomskip.Click
        Methods.ProcessStarter(Methods.EnginesDir("Comskip.ini"))
    End Sub

    Private Sub txtCustWidth_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCustHeight.Validating, txtCustWidth.Validating
        Dim txtBox As TextBox = CType(sender, TextBox)
        Dim msg As String = "Frame width and height must be a multiple of 2."
        ' Accepts only positive values that IsOddNumber does not flag; otherwise it shows the
        ' message, selects the text and keeps focus.
        If Not IsNumeric(txtBox.Text) OrElse IsOddNumber(CDbl(txtBox.Text)) OrElse CDbl(txtBox.Text) <= 0 Then
            MessageBox.Show(msg, "Frame Size Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtBox.SelectAll()
            e.Cancel = True
            Exit Sub
        End If

    End Sub


#Region "Video A"

    ''' <summary>
    ''' Shows tpaVideoB in a temporary tool window whose bottom-left corner sits at WinLoc, 20
    ''' pixels taller than the settings tab control. The crop and pad values and check states are
    ''' saved first and written back after the page returns. The main controls therefore keep their
    ''' old settings, and the window's edits only reach the grid rows through btnShowCropPad_Click.
    ''' </summary>
    Private Sub ShowCropPadWindow(ByVal WinLoc As Point)
        Dim cBtm, cTop, cLeft, cRight As Integer
        Dim pBtm, pTop, pLeft, pRight As Integer
        Dim cEnabled, pEnabled As Boolean
        cBtm = upDnCropBtm.Value
        cTop = upDnCropTop.Value
        cLeft = upDnCropLeft.Value
        cRight = upDnCropRight.Value
        pBtm = upDnPadBtm.Value
        pTop = UpDnPadTop.Value
        pLeft = UpDnPadLeft.Value
        pRight = upDnPadRight.Value
        cEnabled = chkCrop.Checked
        pEnabled = chkPad.Checked
        Dim frmSize As Size = tabCtrlSettings.Size + New Size(0, 20)
        Dim frmNew As New System.Windows.Forms.Form With {.Text = "Edit Crop/Pad Settings", _
                                                            .FormBorderStyle = FormBorderStyle.FixedToolWindow, _
                                                            .Size = frmSize, .StartPosition = FormStartPosition.Manual}

        Dim myPoint As Point = System.Drawing.Point.Subtract(WinLoc, New Size(0, frmNew.Height))
        frmNew.Location = New Point(myPoint.X, myPoint.Y)              ' Point Location,Size Location
        btnShowCropPad.Enabled = True
        With frmNew
            .ShowInTaskbar = False
            .ShowIcon = False
        End With
        Dim frmSizeFrm1 As Size = tabCtrlSettings.Size
        Dim tabCrop As New System.Windows.Forms.TabControl
        tabCrop.Size = frmSizeFrm1
        frmNew.Controls.Add(tabCrop)     ' add ctrl and ctrl's subctrls to new form & location
        ' Under Mono a page moves into the tab control's window only if that window exists when
        ' the page is added; otherwise the page's controls stay in a window that never shows.
        Dim tabCropHandle As IntPtr = tabCrop.Handle
        tabCrop.Controls.Add(tpaVideoB)
        ' Adding the tab page to another tab control moves it out of the original one,
        ' so it is inserted back into the settings tab control after the dialog closes.
        frmNew.ShowDialog(Me)
        ' Closed without OK, the button would stay enabled in the main window.
        btnShowCropPad.Enabled = False
        ' The page goes back at index 1 of the settings tab control.
        tabCtrlSettings.TabPages.Insert(1, tpaVideoB)  'give back controls after valuse recorded
        frmNew.Dispose()
        upDnCropBtm.Value = cBtm
        upDnCropTop.Value = cTop
        upDnCropLeft.Value = cLeft
        upDnCropRight.Value = cRight
        upDnPadBtm.Value = pBtm
        UpDnPadTop.Value = pTop
        UpDnPadLeft.Value = pLeft
        upDnPadRight.Value = pRight
        chkCrop.Checked = cEnabled
        chkPad.Checked = pEnabled
    End Sub

    ''' <summary>
    ''' Writes the current crop/pad/size string into every selected row of DG1, plus an On/Off
    ''' summary such as " On | Off" for crop then pad. It then closes the form the button currently
    ''' sits in, which is the temporary window while tpaVideoB is borrowed.
    ''' </summary>
    Private Sub btnShowCropPad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowCropPad.Click
        Dim CropPadConcat As String = getCropPadResize()
        Dim CpMsg As String = "Off"
        Dim PsMsg As String = "Off"
        Dim toolTipMsg As String
        If CropPadConcat.Contains("-crop") Then CpMsg = "On"
        If CropPadConcat.Contains("-pad") Then PsMsg = "On"
        toolTipMsg = Space(1) & CpMsg & " " & "|" & " " & PsMsg
        Dim DGR As DataGridViewRow
        For Each DGR In DG1.SelectedRows
            DGR.Cells("CropPadSize").Value = CropPadConcat
            DGR.Cells(" - | +").Value = toolTipMsg
        Next
        btnShowCropPad.Enabled = False
        Dim frmNew As Form = CType(btnShowCropPad.TopLevelControl, Form)
        frmNew.Close()
    End Sub

    ''' <summary>
    ''' The preset form receives the processing group and the audio and video tab pages. cmbPresets,
    ''' ToolTipText and the two codec/format boxes are taken off their pages first so they stay out
    ''' of what is lent, and they are added back once the dialog closes.
    ''' </summary>
    Private Sub btnAddPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddPreset.Click, tsMnuPresetAddNew.Click
        Dim presetForm As New frmNewPreset
        presetForm.SelectedIndex = CByte(ActivePresetIndex)
        presetForm.tpSettings = grpProcessing
        presetForm.PreSetList = New ArrayList(cmbPresets.Items)
        tpAudio.Controls.Remove(ToolTipText)
        tpVideoA.Controls.Remove(cmbPresets)
        tpVideoA.Controls.Remove(txtVideoCodec)
        tpVideoA.Controls.Remove(txtVideoFmt)
        presetForm.tpAudio = tpAudio
        presetForm.tpVideo = tpVideoA
        presetForm.ShowDialog(Me)

        tpAudio.Controls.Add(ToolTipText)
        tpVideoA.Controls.Add(cmbPresets)
        tpVideoA.Controls.Add(txtVideoCodec)
        tpVideoA.Controls.Add(txtVideoFmt)
        AddPresetToList(presetForm.PresetAdded)
    End Sub

    Private Sub AddPresetToList(ByVal PreSetAdded As String)
        If PreSetAdded = "" Then Exit Sub
        ' Items.Add returns the new item's index, and that number is parsed as a frameJobType, so
        ' the preset's list position selects the member with that numeric value; an empty name
        ' adds nothing.
        ActivePresetIndex = CType([Enum].Parse(GetType(frameJobType), CStr(cmbPresets.Items.Add(PreSetAdded)), True), frameJobType)
        alUserRW.Add(PreSetAdded)
    End Sub

#End Region

End Class
End Namespace
