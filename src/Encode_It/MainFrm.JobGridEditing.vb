' Handles in-place editing of the job grid DG1: a left-button press opens a header or cell menu,
' DG1_EditItems opens an EditWindow under the chosen cell, and EditWindow_CmdOk_Clicked writes the
' result back. DG1_EditItems stores the cell in the form field dgCellClicked and hooks the
' window's OK button; the OK handler reads that field to learn the column, then applies the value
' to every selected row. The shared combo box cmbItem1 is moved into each edit window and taken
' out again before the window is disposed. DG1.Tag and cell Tags holding "CancelEvent" act as
' flags, and DG1_AddHandlers and DG1_RemoveHandlers attach or detach the grid's six event handlers
' as a set.
Imports System.Text.RegularExpressions
Imports System.IO

Namespace Encode_It
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region " Data Grid Events "
    Private Sub DG1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only a left-button press reaches the menus below; other buttons return here on any grid
        ' element, and a press on empty grid area matches neither branch.
        If e.Button <> MouseButtons.Left AndAlso DG1.HitTest(e.X, e.Y).Type <> DataGridViewHitTestType.None Then Exit Sub
        If DG1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.ColumnHeader Then
            ' show datagridview control menu
            cmiDG1.Show(DG1, e.X, e.Y)
        ElseIf DG1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.Cell Then
            'show datagridview cell menu
            Dim cell As DataGridViewCell
            ' The hit result is kept in the form-level field dgTestInfo so it outlives this
            ' handler.
            dgTestInfo = DG1.HitTest(e.X, e.Y)

            DG1.Tag = "CancelEvent"

            cell = DG1.Rows(dgTestInfo.RowIndex).Cells(dgTestInfo.ColumnIndex)
            ' A cell whose Tag is "CancelEvent" is read-only: the Edit menu item is disabled here,
            ' and DG1_EditItems makes the same check.
            If cell.Tag = "CancelEvent" Then
                dgcMI_Edit.Enabled = False
            Else
                dgcMI_Edit.Enabled = True
            End If

            Try
                ' With fewer than two rows selected, the clicked cell becomes current so the menu
                ' acts on it; a multi-row selection is left as it is, because
                ' EditWindow_CmdOk_Clicked applies edits to every selected row.
                If DG1.SelectedRows.Count < 2 Then
                    DG1.Focus()
                    DG1.CurrentCell = cell
                End If
                dgcMenu.Show(DG1, e.X, e.Y)
            Catch ex As ArgumentOutOfRangeException
                Exit Sub
            End Try

            DG1.Tag = Nothing
        End If
    End Sub

    Private Sub DG1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' stop here if no selections
        If DG1.SelectedRows.Count < 1 Then Exit Sub
        ' Only the first selected row is reported. For example "C:\v\a.avi" gives "a.avi  < preset
        ' >".
        Dim r As Integer = DG1.SelectedRows(0).Index
        Dim SelectedStr, csvRes As String
        SelectedStr = DG1("Filename", r).Value.ToString
        ' The JobType value is used as an index into cmbPresets.Items, so job type numbers must
        ' follow the order of the preset list.
        Dim SelectedRes As String = cmbPresets.Items(DG1("JobType", r).Value).ToString
        csvRes = DG1("Clip", r).Value.ToString
        SelectedStr = Path.GetFileName(SelectedStr)
        lblSelectedFile0.Text = String.Format("{0}  < {1} >", SelectedStr, SelectedRes)

    End Sub

    ''' <summary>
    ''' Edits one cell. Flag columns are toggled directly; "Resolution" and "FPS" use text boxes
    ''' from GetNewValue; " - | +" opens the crop/pad window; other columns use showWindow. The OK
    ''' handler then copies the result to the selected rows.
    ''' </summary>
    Private Sub DG1_EditItems(ByVal rowIndex As Integer, ByVal colIndex As Integer)

        ' A row index of -1 is the header row, which has nothing to edit.
        If rowIndex <= -1 Then Exit Sub
        Dim str As String
        Dim frm As Form
        ' dgCellClicked must be set before the window opens, because EditWindow_CmdOk_Clicked
        ' reads its column and row.
        dgCellClicked = DG1.Item(colIndex, rowIndex)
        Dim dgJobType As frameJobType = DG1.Rows(rowIndex).Cells("JobType").Value

        If dgCellClicked.Tag = "CancelEvent" Then Exit Sub

        str = dgCellClicked.Value.ToString
        frm = New EditWindow
        With frm
            ' The OK click runs EditWindow_CmdOk_Clicked while the dialog is still open, so it can
            ' read the window's controls.
            AddHandler DirectCast(.Controls("cmdOk"), Button).Click, AddressOf EditWindow_CmdOk_Clicked
            ' The window opens just below the cell's displayed rectangle, converted to screen
            ' coordinates.
            .Location = DG1.PointToScreen(New Point(DG1.GetCellDisplayRectangle(colIndex, rowIndex, True).Left, _
                                                    DG1.GetCellDisplayRectangle(colIndex, rowIndex, True).Bottom))
            .Text = "Edit " & DG1.Columns(colIndex).Name
            'fill items; textBox or comboBox
            cmbItem1.DropDownStyle = ComboBoxStyle.DropDownList
            Dim dgColName As String = DG1.Columns(colIndex).Name
            Select Case dgColName
                Case "Filename"
                    showWindow(frm, str, Nothing, Nothing, True)
                Case "Resolution"
                    Dim dgCell_csv As DataGridViewCell = DG1.Item("CropPadSize", rowIndex)
                    Dim inputs() As String = GetNewValue(frm, str, True)
                    Select Case dgJobType
                        ' For job types A_NTSC_Wide through E_MPEG2 the dialog still opens, but
                        ' the resolution is left unchanged.
                        Case frameJobType.A_NTSC_Wide To frameJobType.E_MPEG2
                        Case Else
                            ' update Resolution cell with new values
                            dgCellClicked.Value = String.Format("{0} x {1}", inputs(0), inputs(1))
                            ' replace substring '-s width x height'
                            dgCell_csv.Value = Regex.Replace(dgCell_csv.Value.ToString, "-s\s\d*x\d*\b", String.Format("-s {0}x{1}", inputs(0), inputs(1)))
                    End Select

                Case "BR(v)"
                    showWindow(frm, str, cmbVideoBitrate.Items, Nothing)

                Case "Hi-Q", "2-Pass"
                    ' These flags are toggled without a dialog and stored as text, so "True"
                    ' becomes "False".
                    dgCellClicked.Value = (Not CBool(str)).ToString
                Case "AR"
                    Select Case dgJobType
                        ' Aspect ratio can only be edited for E_MPEG2 rows; for other rows the
                        ' window is disposed before it is shown.
                        Case frameJobType.E_MPEG2
                            showWindow(frm, str, cmbAspectRatio.Items, Nothing)
                        Case Else
                            frm.Dispose() : Exit Sub
                    End Select

                Case "FPS"
                    ' The single text box returns one value, which is written to the clicked cell
                    ' after any Resolution change made by the OK handler.
                    dgCellClicked.Value = GetNewValue(frm, str)(0)

                Case "KHz"
                    showWindow(frm, str, cmbSamplingFreq.Items, Nothing)

                Case "DIL"
                    '' show frm with DIL options only
                    frm.Controls.Remove(cmbItem2)
                    ' Only the shared combo box stays on the form, listing the three DIL choices.
                    ' It is centred: with a form 300 wide, x = 150 - 35 = 115.
                    frm.Controls.Add(cmbItem1)
                    cmbItem1.Width = 70
                    cmbItem1.Location = New Point(frm.Width / 2 - cmbItem1.Width / 2, 10)
                    cmbItem1.Items.Clear()
                    Dim dgDILItems() As String = New String() {"Off", "On TFF", "On BFF"}
                    cmbItem1.Items.AddRange(dgDILItems)
                    cmbItem1.Text = dgCellClicked.Value
                    frm.ShowDialog(DG1)

                Case "Codec"
                    showWindow(frm, str, cmbAudioCodec.Items, Nothing)

                Case "BR(a)"
                    showWindow(frm, str, cmbAudioBitrate.Items, Nothing)

                Case "CHs"
                    showWindow(frm, str, cmbCHs.Items, Nothing)

                Case "GOP"
                    showWindow(frm, str, cmbGOP_Size.Items, Nothing)

                Case " - | +"
                    Dim dgCSV As String = DG1.Rows(rowIndex).Cells("CropPadSize").Value.ToString
                    ' The crop/pad window is shown instead of the edit form, one row height above
                    ' where the edit form would open; the OK handler skips this column.
                    CropPadWindow_(dgCSV, str, frm.Location - New Size(0, DG1.Rows(rowIndex).Height))

                Case "- Ad(s)", "Encode", "Demux"

                    dgCellClicked.Value = (Not CBool(str)).ToString
                    Dim encodeCell As DataGridViewCell = DG1.Item("Encode", rowIndex)
                    Dim adsCell As DataGridViewCell = DG1.Item("- Ad(s)", rowIndex)
                    Dim demuxCell As DataGridViewCell = DG1.Item("Demux", rowIndex)
                    ' The three flags are read after the toggle, so the clicked cell's new value
                    ' is included.
                    Dim iRowChkd As Byte = BinaryToByte(CBool(demuxCell.Value), CBool(adsCell.Value), CBool(encodeCell.Value))
                    ' if all three options remain unchecked, set value to true to keep one option checked
                    If iRowChkd <= 0 Then dgCellClicked.Value = True

            End Select

        End With
        ' cmbItem1 is removed first because disposing a form also disposes the controls it holds,
        ' and this combo box is reused by later edits.
        frm.Controls.Remove(cmbItem1)
        frm.Dispose()
    End Sub


#End Region 'Data Grid Events ---------------------------------------------------------------------

    ''' <summary>
    ''' Detaches the same six handlers that DG1_AddHandlers attaches; both lists must stay in step,
    ''' or a handler will be left attached.
    ''' </summary>
    Private Sub DG1_RemoveHandlers()
        RemoveHandler DG1.CellDoubleClick, AddressOf DG1_CellDoubleClick
        RemoveHandler DG1.KeyDown, AddressOf DG1_KeyDown
        RemoveHandler DG1.MouseDown, AddressOf DG1_MouseDown
        RemoveHandler DG1.RowsAdded, AddressOf DG1_RowAdded
        RemoveHandler DG1.RowsRemoved, AddressOf DG1_RowsRemoved
        RemoveHandler DG1.SelectionChanged, AddressOf DG1_SelectionChanged
    End Sub
    ''' <summary>
    ''' Calling this twice without DG1_RemoveHandlers in between attaches each handler twice, so its
    ''' event would run twice.
    ''' </summary>
    Private Sub DG1_AddHandlers()
        AddHandler DG1.CellDoubleClick, AddressOf DG1_CellDoubleClick
        AddHandler DG1.KeyDown, AddressOf DG1_KeyDown
        AddHandler DG1.MouseDown, AddressOf DG1_MouseDown
        AddHandler DG1.RowsAdded, AddressOf DG1_RowAdded
        AddHandler DG1.RowsRemoved, AddressOf DG1_RowsRemoved
        AddHandler DG1.SelectionChanged, AddressOf DG1_SelectionChanged
    End Sub


    ''' <summary>
    ''' OnOffState holds the crop state left of "|" and the pad state right of it, so "On | On"
    ''' loads both groups and "Off | Off" loads neither.
    ''' </summary>
    Private Sub CropPadWindow_(ByVal CellValue As String, ByVal OnOffState As String, ByVal winLocation As Point)
        ' Check OnOffState and load values from CellValue
        ' with only valid vPad_Crop commands to int
        ' CellValue = W-xx-H-xx-cx-xx-cy-xx-px-xx-py-xx
        ' this function does not display window if all crop/pad values == 0; 
        Dim success As Boolean = False

        If OnOffState.Contains("On |") Then
            chkSyncCrop.Checked = False
            chkCrop.Checked = True
            Dim CropOpt() As String = New String() {"-cropleft", "-cropright", "-croptop", "-cropbottom"}
            Dim Crop_UpDns() As NumericUpDown = New NumericUpDown() {upDnCropLeft, upDnCropRight, upDnCropTop, upDnCropBtm}
            For i = 0 To 3
                ' A "-" is appended so the last option in CellValue also has an end marker for
                ' getInfo; the matching sync box is unchecked before the four values are loaded.
                Crop_UpDns(i).Value = ReplaceWithZero(getInfo(CellValue & "-", CropOpt(i), "-"))
            Next
            success = True
        Else
            chkCrop.Checked = False
        End If

        If OnOffState.Contains("| On") Then
            chkSyncPad.Checked = False
            chkPad.Checked = True
            Dim PadOpt() As String = New String() {"-padleft", "-padright", "-padtop", "-padbottom"}
            Dim Pad_UpDns() As NumericUpDown = New NumericUpDown() {UpDnPadLeft, upDnPadRight, UpDnPadTop, upDnPadBtm}
            For i = 0 To 3
                Pad_UpDns(i).Value = ReplaceWithZero(getInfo(CellValue & "-", PadOpt(i), "-"))
            Next
            success = True
        Else
            chkPad.Checked = False
        End If


        ' if any value has been set, display crop pad window

        If success Then
            ' The window opens only when crop or pad is on.
            ShowCropPadWindow(winLocation)
        End If

    End Sub

    ''' <summary>
    ''' Blocks on ShowDialog and returns the typed text after the window closes: two strings {width,
    ''' height} when CustResType is set, otherwise one.
    ''' </summary>
    Private Function GetNewValue(ByVal frm As Form, ByVal cValue As String, Optional ByVal CustResType As Boolean = False) As String()
        ' shows the edit form and returns the new values
        Dim txtBox1 As New TextBox
        Dim txtbox2 As New TextBox
        Dim lblXY As New Label
        Dim lstControls() As Control = New Control() {txtBox1, txtbox2, lblXY}
        If CustResType Then
            With txtBox1
                .Name = "widthBox"
                .Size = New Size(frm.Width / 3, 40)
                .Location = New Point(10, 10)
                ' "±" is put in front of the value as a start marker, so the width is the text
                ' before "x"; the height below uses "±" as an end marker after "x".
                .Text = getInfo("±" & cValue, "±", "x")
                AddHandler .KeyPress, AddressOf textBoxes_KeyPress
                AddHandler .Validating, AddressOf txtCustWidth_Validating
            End With
            With lblXY
                .Location = New Point(txtBox1.Right, txtBox1.Top)
                .Name = "label1"
                .Size = New Size(frm.Width / 10, 40)
                .Text = " x "
            End With
            With txtbox2
                .Name = "heightBox"
                .Size = New Size(frm.Width / 3, 40)
                .Location = New Point(lblXY.Right, txtBox1.Top)
                .Text = getInfo(cValue & "±", "x", "±")
                AddHandler .KeyPress, AddressOf textBoxes_KeyPress
                AddHandler .Validating, AddressOf txtCustWidth_Validating
            End With

            frm.Controls.AddRange(lstControls)
            ' ShowDialog returns only when the window closes, so the boxes are read after the user
            ' has confirmed or cancelled.
            frm.ShowDialog(DG1)

            RemoveHandler txtBox1.KeyPress, AddressOf textBoxes_KeyPress
            RemoveHandler txtBox1.Validating, AddressOf txtCustWidth_Validating

            RemoveHandler txtbox2.KeyPress, AddressOf textBoxes_KeyPress
            RemoveHandler txtbox2.Validating, AddressOf txtCustWidth_Validating

            Return New String() {txtBox1.Text, txtbox2.Text}

        Else
            ' The name "Textbox1" is how EditWindow_CmdOk_Clicked finds this box for the "FPS"
            ' column.
            Dim tb1 As New TextBox
            With tb1
                .Name = "Textbox1"
                .Size = New Size(frm.Width - 45, 40)
                frm.Controls.Add(tb1)
                .Location = New Point(frm.Width / 2 - tb1.Width / 2 - tb1.Margin.Left, 10)
                .Text = cValue
                AddHandler .KeyPress, AddressOf tbox_keyPress
                AddHandler .Validating, AddressOf txtFrameRate_Validating
            End With
            frm.ShowDialog(DG1)
            RemoveHandler tb1.KeyPress, AddressOf tbox_keyPress
            RemoveHandler tb1.Validating, AddressOf txtFrameRate_Validating
            Return New String() {tb1.Text}
        End If
    End Function

    ''' <summary>
    ''' Lets through digits, backspace and a single decimal point, and beeps on any other key.
    ''' </summary>
    Private Sub tbox_keyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Const block As Boolean = True
        Const allow As Boolean = False
        Dim txtBox As TextBox = CType(sender, TextBox)
        Select Case e.KeyChar
            Case ChrW(Keys.Back) 'allow backspace...
                e.Handled = allow
            Case "."
                ' A second "." is blocked unless more than one character is selected, since typing
                ' would then replace that selection.
                If txtBox.Text.Contains(".") And txtBox.SelectionLength <= 1 Then
                    e.Handled = block
                    Beep()
                    Exit Sub
                End If
            Case Else
                If Not Char.IsNumber(e.KeyChar) Then
                    e.Handled = block
                    Beep()
                    Exit Sub
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shows either a text box for the "Filename" column or the shared cmbItem1. The combo's items
    ''' come from ctrls when resArray is Nothing, or from resArray when ctrls is Nothing; if both
    ''' are given, the list stays empty.
    ''' </summary>
    Private Sub showWindow(ByVal frm As Form, ByVal cValue As String, Optional ByVal ctrls As ComboBox.ObjectCollection = Nothing, _
                           Optional ByVal resArray() As String = Nothing, Optional ByVal CreateTextBox As Boolean = False)
        ' create new textbox and add it to form
        Dim TextBox1 As New TextBox
        If CreateTextBox Then

            With TextBox1
                .Name = "Textbox1"
                .Size = New Size(frm.Width - 25, 40)
                frm.Controls.Add(TextBox1)
                .Location = New Point(frm.Width / 2 - .Width / 2 - .Margin.Left, 10)
                .Text = cValue
                ' supressInvalidFilenameKeys filters keystrokes as file names are typed.
                AddHandler .KeyPress, AddressOf supressInvalidFilenameKeys
            End With

        Else
            With frm
                cmbItem1.Size = New Size(.Width - 50, 40)
                .Controls.Add(cmbItem1)
                cmbItem1.Location = New Point(.Width / 2 - cmbItem1.Width / 2, 10)
                cmbItem1.Items.Clear()
            End With
            If IsNothing(ctrls) Then
                For Each strAdd As String In resArray
                    cmbItem1.Items.Add(strAdd)
                Next
            Else
                If IsNothing(resArray) Then
                    For Each strAdd As String In ctrls
                        cmbItem1.Items.Add(strAdd)
                    Next
                End If
            End If
            ' The current cell value is preselected in the list.
            cmbItem1.Text = cValue
        End If
        frm.ShowDialog(DG1)
        ' RemoveHandler does nothing when the handler was never added, so this is harmless in the
        ' combo box path.
        RemoveHandler TextBox1.KeyPress, AddressOf supressInvalidFilenameKeys
    End Sub


    Private Sub EditWindow_CmdOk_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dgColName As String = dgCellClicked.OwningColumn.Name

        Dim newValue As String = cmbItem1.Text
        Dim cmd As Button = CType(sender, Button)
        Dim frm As Form = CType(cmd.Parent, Form)
        Dim jt As frameJobType

        ' The edit is applied to every selected row, not only the cell that was clicked; a new file
        ' name goes to the clicked row alone.
        For Each row As DataGridViewRow In DG1.SelectedRows
            Select Case dgColName
                Case "Filename"
                    ' This one instance is thrown for a duplicate name and matched by reference in
                    ' the catch, which separates it from any other failure.
                    Dim myException As New Exception("Name already exists!")
                    If row.Index <> dgCellClicked.RowIndex Then Continue For
                    Try
                        Dim tBoxText As String = CType(frm.Controls("Textbox1"), TextBox).Text
                        ' The name is checked for invalid characters and, when no such file exists,
                        ' by creating and deleting a file with it in the temp folder; any failure
                        ' shows "Enter a valid filename".
                        Dim tempFile As FileInfo = New FileInfo(Path.GetTempPath & "\" & tBoxText)
                        'if no changes made, simply close form
                        If tBoxText = row.Cells(dgColName).Value Then frm.Close() : Exit Sub

                        ' The name is applied only when DG1_CellValueExists returns False for it
                        ' in the "Filename" column.
                        If Not DG1_CellValueExists(tBoxText, dgColName, DG1.Rows, Nothing) Then
                            If tBoxText.IndexOfAny(Path.GetInvalidFileNameChars()) > -1 Then Throw New ArgumentException(tBoxText)
                            If Not tempFile.Exists Then
                                'create temp file with new filname
                                tempFile.Create().Close()
                                'delete file...only purpose was to test file validity
                                tempFile.Delete()
                            End If

                            With row.Cells(dgColName)
                                .Value = tBoxText
                                ' The tooltip is rebuilt with the new name and keeps the text
                                ' after "Source: " from the old tooltip; "±" is added as its end
                                ' marker.
                                .ToolTipText = "  Name: " & tBoxText & vbNewLine & "Source: " & getInfo(.ToolTipText & "±", "Source: ", "±")
                            End With

                        Else
                            Throw myException
                        End If

                    Catch ex As Exception
                        If ex.Equals(myException) Then
                            MessageBox.Show(ex.Message, "Filename Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Enter a valid filename", "Filename Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        ' On error the handler returns without closing the window, so the name can
                        ' be corrected.
                        Exit Sub
                    End Try

                Case "Resolution"
                    jt = row.Cells("JobType").Value
                    Select Case jt
                        ' These job types keep a fixed resolution, so their rows are skipped.
                        Case frameJobType.A_NTSC_Wide To frameJobType.E_MPEG2

                        Case Else

                            Dim dgCellCSV As String = row.Cells("CropPadSize").Value.ToString
                            ' ControlCollection looks up keys regardless of case, so "widthbox"
                            ' finds the box named "widthBox".
                            Dim tbWidth As String = CType(frm.Controls("widthbox"), TextBox).Text
                            Dim tbHeight As String = CType(frm.Controls("heightBox"), TextBox).Text
                            ' Trimming gives "720 x 576" even when the boxes hold "720 " and "
                            ' 576".
                            Dim tbString As String = String.Concat(tbWidth.Trim, " x ", tbHeight.Trim)
                            'update resolution & csvcmd string values for datagridview
                            row.Cells(dgColName).Value = tbString
                            ' Only the "-s WxH" part of CropPadSize is replaced with the new size.
                            ' For example "720 x 576" is stored as "-s 720x576".
                            row.Cells("CropPadSize").Value = Regex.Replace(dgCellCSV, "-s\s\d*x\d*\b", "-s " & tbString.Replace(" ", ""))

                    End Select

                Case "FPS"
                    ' this code forces aspect ratio in sence with resolution....25.00 styles should be kept at the selected resolution
                    ' 23.976 styles will are ntsc with widescreen aspect ratio. 29.970 is ntsc resolution with standard aspect ratios
                    ' ***if user selects incorrect frame rate for resolution:  match selected frame rate with closest resolution match

                    Dim intPAL As SByte = Array.IndexOf(PAL_Resolutions, row.Cells("Resolution").Value.ToString)
                    ' Each index is the row's resolution in that list, or -1 when it is not
                    ' listed; the PAL and NTSC lists are matched by position.
                    Dim intNTSC As SByte = Array.IndexOf(NTSC_Resolutions, row.Cells("Resolution").Value.ToString)

                    Dim tb As String = CType(frm.Controls("Textbox1"), TextBox).Text
                    Dim jt2 As frameJobType = row.Cells("JobType").Value
                    Select Case jt2
                        ' Presets other than DVD keep their resolution and store the typed rate as a
                        ' Single.
                        Case Is > frameJobType.D_PAL_Full 'don't change resolution
                            ' For these presets only the FPS cell changes.
                            row.Cells(dgColName).Value = CSng(tb)
                        Case Else
                            ' The typed rate picks the standard: 25 is PAL, 29.97 and 23.976 are NTSC.
                            Select Case Val(tb)
                                ' For DVD presets only the resolution changes here: typing 25 on a
                                ' row whose resolution is NTSC entry 1 sets it to PAL entry 1.
                                ' These rows' FPS cells are not written in this loop.
                                Case 25
                                    If intNTSC > -1 Then row.Cells("Resolution").Value = PAL_Resolutions()(intNTSC)
                                Case 29.97, 23.976
                                    If intPAL > -1 Then row.Cells("Resolution").Value = NTSC_Resolutions()(intPAL)
                            End Select
                    End Select

                Case "BR(a)"
                    row.Cells(dgColName).Value = newValue

                Case "CHs"
                    ' Rows using MP2 keep "2" channels whatever was chosen.
                    Select Case row.Cells("Codec").Value
                        Case "MP2"
                            row.Cells(dgColName).Value = "2"
                        Case Else
                            row.Cells(dgColName).Value = newValue
                    End Select

                Case "Codec"
                    Select Case newValue
                        ' Choosing MP2 also sets the row's channel count to "2" before the codec
                        ' cell is updated.
                        Case "MP2" 'MP2 codec will only encode at ch = 2 (stereo)
                            row.Cells("CHs").Value = "2"
                    End Select
                    row.Cells(dgColName).Value = newValue

                Case "Hi-Q", "2-Pass", "Encode", "- Ad(s)", "Demux"
                    ' Any choice other than "On" stores False.
                    If newValue = "On" Then
                        row.Cells(dgColName).Value = True
                    Else
                        row.Cells(dgColName).Value = False
                    End If

                Case " - | +"
                    ' Crop/pad values are set through the crop/pad window, not here.
                    Continue For
                Case Else
                    row.Cells(dgColName).Value = newValue
            End Select
        Next
        ' The window closes only after every selected row has been updated.
        frm.Close()
    End Sub

    Private Sub dgMI_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgMI_Remove.Click
        ' Rows cannot be removed while runJobsBGW is running.
        If runJobsBGW.IsBusy Then
            MessageBox.Show(InProcessErrMsg, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The grid is flagged for the length of the removal loop.
        DG1.Tag = "CancelEvent"
        For Each row As DataGridViewRow In DG1.SelectedRows
            DG1.Rows.Remove(row)
        Next
        DG1.Tag = Nothing
        ' DG1_RowsRemoved is called once after the loop, with Nothing for its event args.
        DG1_RowsRemoved(sender, Nothing)
    End Sub

    Private Sub dgMI_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgMI_SelectAll.Click
        ' Selects all cells, so every row counts as selected for the edits above.
        DG1.SelectAll()
    End Sub


End Class
End Namespace
