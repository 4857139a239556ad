' Custom WinForms controls, several of whose overrides work around Mono behaviour. MyListView is a
' full-width, owner-drawn list that reports through its own events whether none, one or several
' items are selected. MyDataGridView builds its columns from MyConst.dgColumns, lets cell values
' change only through code, and turns "True"/"False" strings in check-box columns into Booleans as
' rows arrive or values change. MyMessageBox is driven through its Shared Show, which builds a
' fresh form, shows it modally and returns the button pressed through a Shared result field.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Media
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Namespace Encode_It

''' <summary>
''' Owner-drawn single-column list: the header is hidden and OnResize keeps column 0 as wide as the
''' control's client area, so each item reads as one full-width row.
''' </summary>
Public Class MyListView : Inherits ListView

    ''' <summary>
    ''' Backing field for ClearSelectedItems. It starts True, so losing focus clears the selection
    ''' unless a caller turns it off.
    ''' </summary>
    Protected iClearItems As Boolean = True

    Public Sub New()

        ' OwnerDraw sends item painting through OnDrawItem. Details view is needed for the single
        ' column that OnResize stretches.
        Me.OwnerDraw = True
        Me.Scrollable = True
        Me.FullRowSelect = True
        Me.View = View.Details
        Me.HeaderStyle = ColumnHeaderStyle.None
        Me.DoubleBuffered = True
        Me.MultiSelect = True
        Me.HideSelection = True

    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        'Stretch the single column to fill the control 
        MyBase.OnResize(e)
        If Columns.Count <= 0 Then Exit Sub
        With Columns.Item(0)
            .Width = Me.ClientSize.Width
        End With

    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawListViewItemEventArgs)
        ' The default background is painted first. For a selected row the highlight fill then
        ' covers the whole row bounds.
        e.DrawBackground()
        ' Masks out the Selected bit, so other state flags such as Focused do not affect which
        ' branch runs.
        If (e.State And ListViewItemStates.Selected) = ListViewItemStates.Selected Then

            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)

            ' DrawText paints with the item's own ForeColor, so it has to be set before the call.
            ' The colour also stays stored on the item after painting. It is set only when it
            ' differs, because setting it repaints the item, which would call this again forever.
            If e.Item.ForeColor <> SystemColors.HighlightText Then e.Item.ForeColor = SystemColors.HighlightText
            e.DrawText(TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding)
        Else

            If e.Item.ForeColor <> SystemColors.WindowText Then e.Item.ForeColor = SystemColors.WindowText
            e.DrawText(TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding)
        End If

    End Sub

    Property ClearSelectedItems() As Boolean
        Get
            Return iClearItems
        End Get
        Set(ByVal value As Boolean)
            iClearItems = value
        End Set
    End Property

    Public Event OnMutipleItemsSelected(ByVal e As SelectedListViewItemCollection)
    Public Event OnOneItemSelected(ByVal e As ListViewItem)
    Public Event OnNoItemsSelected()

    ''' <summary>
    ''' ListView raises this for each item whose selection state changes, so one click that moves
    ''' the selection can pass through here more than once. The custom event is chosen from the
    ''' selection count at that moment and is raised before the base handlers run. For example,
    ''' ctrl-clicking a second item gives a count of 2, so OnMutipleItemsSelected receives the whole
    ''' collection.
    ''' </summary>
    Protected Overrides Sub OnItemSelectionChanged(ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        ' Select Case True runs the first Case whose property is True. The three counts (more than
        ' 1, exactly 1, 0) never overlap, so exactly one event is raised each time.
        Select Case True
            Case MutipleItemsSelected
                RaiseEvent OnMutipleItemsSelected(SelectedItems)
            Case OneItemsSelected
                RaiseEvent OnOneItemSelected(SelectedItems.Item(0))
            Case NoItemsSelected
                RaiseEvent OnNoItemsSelected()
        End Select
        MyBase.OnItemSelectionChanged(e)

    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        If ClearSelectedItems = True Then SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' Default property, so list(2) returns the text of sub-item 2 of the first selected item. With
    ''' nothing selected, or with an index past that item's sub-items, the collection indexers
    ''' throw.
    ''' </summary>
    Default ReadOnly Property SelectedSubItemText(ByVal SubItemIdex As Integer) As String

        Get

            Return Me.SelectedItems.Item(0).SubItems(SubItemIdex).Text

        End Get

    End Property

    Public ReadOnly Property MutipleItemsSelected() As Boolean
        Get
            Return Me.SelectedItems.Count > 1
        End Get
    End Property
    Public ReadOnly Property OneItemsSelected() As Boolean
        Get
            Return Me.SelectedItems.Count = 1
        End Get
    End Property
    Public ReadOnly Property NoItemsSelected() As Boolean
        Get
            Return Me.SelectedItems.Count = 0
        End Get
    End Property


End Class

''' <summary>
''' Read-only, full-row-select grid whose columns are created in the constructor from
''' MyConst.dgColumns. Check-box cells are kept holding Booleans rather than strings.
''' </summary>
Public Class MyDataGridView : Inherits DataGridView

    Public Sub New()

        dgvDimensions()
        dgvFormat()

    End Sub

    ' Mono begins editing a clicked cell that is already current, whatever the EditMode.
    Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
        ' Every other argument is forwarded unchanged; only the mouse-click flag is forced to
        ' False.
        Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, False)
    End Function

    ' Mono draws a check box ticked only for a Boolean value, so a "True" or "False" String that
    ' enters a check-box column, with a new row or as a cell's new value, is kept as that Boolean.
    Private Sub KeepCheckBoxBoolean(ByVal cell As DataGridViewCell)
        Dim value As Boolean
        ' Boolean.TryParse accepts "True" or "False" in any case, with surrounding spaces, so "
        ' true " becomes True. Strings such as "1" or "yes" fail to parse and are left as they
        ' are. Once the value is a Boolean the String test fails, so the CellValueChanged raised
        ' by this assignment stops here instead of looping.
        If TypeOf cell Is DataGridViewCheckBoxCell AndAlso TypeOf cell.Value Is String AndAlso Boolean.TryParse(CStr(cell.Value), value) Then cell.Value = value
    End Sub

    Protected Overrides Sub OnRowsAdded(ByVal e As DataGridViewRowsAddedEventArgs)
        ' The range e.RowIndex to e.RowIndex + e.RowCount - 1 covers each added row. For example,
        ' RowIndex 4 with RowCount 3 visits rows 4, 5 and 6.
        For iRow = e.RowIndex To e.RowIndex + e.RowCount - 1
            For Each cell As DataGridViewCell In Rows(iRow).Cells
                KeepCheckBoxBoolean(cell)
            Next
        Next
        ' The conversion runs before the base call, so RowsAdded handlers already see Boolean
        ' values.
        MyBase.OnRowsAdded(e)
    End Sub

    Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
        ' A negative index refers to a header, which has no body cell to convert.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then KeepCheckBoxBoolean(Rows(e.RowIndex).Cells(e.ColumnIndex))
        MyBase.OnCellValueChanged(e)
    End Sub

    ' Mono ticks or clears a clicked check box whatever the EditMode, so a click that opens the
    ' cell menu would change the row; here cells change through code alone.
    Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
    End Sub

    Private Sub dgvDimensions()

        With Me
            ' The size comes from SetDgvSize. With all four anchors set below, the grid then grows
            ' and shrinks with its parent.
            SetDgvSize(Me)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            ' Cells enter edit mode only when code calls BeginEdit.
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .GridColor = SystemColors.ControlLight

            .Location = New Point(9, 24)

            .RowHeadersVisible = False
            .RowHeadersWidth = 15

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .TabIndex = 0

            .Name = "DG1"

            .DoubleBuffered = True
        End With

    End Sub
    Private Sub dgvFormat()
        With Me
            ' Adds one column per entry of MyConst.dgColumns, in array order. Column index iCol
            ' therefore matches array index iCol, which the .Columns(iCol) lines below rely on, as
            ' they do on the grid starting with no columns.
            For iCol = 0 To MyConst.dgColumns.GetUpperBound(0)
                ' These five headers become two-state check-box columns (the False argument).
                ' Every other name gets a plain text column whose Name and HeaderText are both
                ' that string.
                If MyConst.dgColumns(iCol).Equals("2-Pass") Or _
                   MyConst.dgColumns(iCol).Equals("Hi-Q") Or _
                   MyConst.dgColumns(iCol).Equals("Encode") Or _
                   MyConst.dgColumns(iCol).Equals("- Ad(s)") Or _
                   MyConst.dgColumns(iCol).Equals("Demux") Then
                    Dim iDataGridViewCheckBoxColumn As New DataGridViewCheckBoxColumn(False)
                    iDataGridViewCheckBoxColumn.Name = MyConst.dgColumns(iCol)
                    iDataGridViewCheckBoxColumn.HeaderText = MyConst.dgColumns(iCol)
                    .Columns.Add(iDataGridViewCheckBoxColumn)
                Else
                    .Columns.Add(MyConst.dgColumns(iCol), MyConst.dgColumns(iCol))
                End If

                ' Filename and Comments keep the grid-wide Fill mode and share the leftover width.
                ' All other columns size to their displayed cells.
                If Not .Columns(iCol).Name = "Filename" And _
                   Not .Columns(iCol).Name = "Comments" Then
                    .Columns(iCol).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                End If

                .Columns(iCol).ToolTipText = Methods.GetColToolTips(.Columns(iCol).Name)
                .Columns(iCol).SortMode = DataGridViewColumnSortMode.NotSortable
            Next iCol

            Methods.HideDiagnosticCols(.Columns)

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' These lookups are by name, so dgColumns must contain both "Filename" and "Comments".
            .Columns("Filename").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Filename").MinimumWidth = 65
            ' Fill columns split the spare width by FillWeight, here 500 to 300. With 400 px to
            ' spare, Filename gets 250 and Comments 150, and neither drops below its 65 px
            ' MinimumWidth.
            .Columns("Filename").FillWeight = 500.0!

            .Columns("Comments").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Comments").MinimumWidth = 65
            .Columns("Comments").FillWeight = 300.0!

            .ForeColor = Color.Black
        End With

    End Sub

End Class

''' <summary>
''' Modal message box assembled in code on a private Form. Show creates an instance and sets its
''' buttons, icon, text and caption. Display then blocks until the form closes, and the Shared
''' dialogResult is returned.
''' </summary>
Public Class MyMessageBox

    Private PictureBox1 As PictureBox
    Private message As Label
    Private btnOK As Button
    Private btnYes As Button
    Private btnNo As Button

    ''' <summary>
    ''' Shared by every instance; Display resets it to Cancel and btnClicked stores the clicked button.
    ''' </summary>
    Private Shared dialogResult As DialogResult
    ''' <summary>
    ''' The dialog form. Display disposes it when the dialog ends, so each instance is shown once.
    ''' </summary>
    Private WithEvents MeForm As Form

    ''' <summary>
    ''' Win32 calls that ShowButtons uses to remove an entry from the form's system menu for Yes/No
    ''' boxes.
    ''' </summary>
    Private Declare Function DeleteMenu Lib "user32" (ByVal hMenu As Integer, ByVal uPosition As Integer, ByVal uFlags As Integer) As Boolean
    Private Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As Integer, ByVal bRevert As Boolean) As Integer

    ''' <summary>
    ''' Protected, so code outside this class and its subclasses goes through Show.
    ''' </summary>
    Protected Sub New()
        MeForm = New Form
        PictureBox1 = New PictureBox
        message = New Label
        btnOK = New Button
        btnYes = New Button
        btnNo = New Button

        '
        'PictureBox1
        '
        PictureBox1.Location = New Point(12, 12)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        '
        'message
        '
        message.Location = New Point(119, 12)
        message.Name = "message"
        ' With AutoSize off, text wraps inside the fixed 324x64 area and anything beyond it is cut
        ' off.
        message.AutoSize = False
        message.Size = New Size(324, 64)
        message.TabIndex = 1
        '
        'btnOK
        '
        btnOK.Location = New Point(190, 93)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(75, 23)
        btnOK.TabIndex = 2
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        '
        'btnYes
        '
        btnYes.Location = New Point(271, 93)
        btnYes.Name = "btnYes"
        btnYes.Size = New Size(75, 23)
        btnYes.TabIndex = 3
        btnYes.Text = "Yes"
        btnYes.UseVisualStyleBackColor = True
        '
        'btnNo
        '
        btnNo.Location = New Point(352, 93)
        btnNo.Name = "btnNo"
        btnNo.Size = New Size(75, 23)
        btnNo.TabIndex = 4
        btnNo.Text = "No"
        btnNo.UseVisualStyleBackColor = True
        '
        'MeForm
        '
        MeForm.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        MeForm.AutoScaleMode = AutoScaleMode.Font
        MeForm.ClientSize = New Size(455, 128)
        MeForm.Controls.Add(btnNo)
        MeForm.Controls.Add(btnYes)
        MeForm.Controls.Add(btnOK)
        MeForm.Controls.Add(message)
        MeForm.Controls.Add(PictureBox1)
        MeForm.FormBorderStyle = FormBorderStyle.FixedDialog
        MeForm.MaximizeBox = False
        MeForm.MinimizeBox = False
        MeForm.Name = "MeForm"
        MeForm.ShowIcon = False
        MeForm.ShowInTaskbar = False
        MeForm.SizeGripStyle = SizeGripStyle.Hide
        MeForm.StartPosition = FormStartPosition.CenterParent

    End Sub

    Protected Sub Display()
        Dim ctrl As Control
        For Each ctrl In MeForm.Controls
            ' Handlers are attached here and detached again in btnClicked, so repeated clicks do
            ' not pile up extra handlers.
            If TypeOf ctrl Is Button Then AddHandler ctrl.Click, AddressOf btnClicked
        Next
        ' Reset before showing. Closing the form without pressing a button, for example with the
        ' title-bar X, leaves Cancel as the result.
        dialogResult = DialogResult.Cancel
        ' ShowDialog blocks until the form closes, either through MeForm.Close in btnClicked or
        ' otherwise. The form is then disposed.
        MeForm.ShowDialog()
        MeForm.Dispose()
    End Sub

    Protected Sub btnClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim clickedButton As Button = sender
        Dim ctrl As Control
        For Each ctrl In MeForm.Controls
            If TypeOf ctrl Is Button Then RemoveHandler ctrl.Click, AddressOf btnClicked
        Next
        ' Matches on the control Name, so the three buttons' Names must stay distinct.
        Select Case clickedButton.Name
            Case btnOK.Name : dialogResult = DialogResult.OK
            Case btnYes.Name : dialogResult = DialogResult.Yes
            Case btnNo.Name : dialogResult = DialogResult.No
        End Select

        MeForm.Close()
    End Sub

    Protected Property Text() As String
        Get
            Return message.Text
        End Get
        Set(ByVal Value As String)
            message.Text = Value
        End Set
    End Property
    Protected Property Caption() As String
        Get
            Return MeForm.Text
        End Get
        Set(ByVal Value As String)
            MeForm.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Only OK and YesNo are handled. Any other value leaves all three buttons visible, as they
    ''' were created.
    ''' </summary>
    Protected Sub ShowButtons(ByVal buttons As MessageBoxButtons)
        Select Case buttons
            Case MessageBoxButtons.OK
                btnOK.Visible = True
                btnYes.Visible = False
                btnNo.Visible = False
            Case MessageBoxButtons.YesNo
                btnOK.Visible = False
                btnYes.Visible = True
                btnNo.Visible = True
                'disable X close button (Mono's user32 has no such entry, so there it stays)
                Try
                    ' Reading MeForm.Handle creates the window handle before the dialog is shown,
                    ' so its system menu can be edited now.
                    DeleteMenu(GetSystemMenu(MeForm.Handle.ToInt32, False), 6, 1024)
                Catch ex As EntryPointNotFoundException
                End Try
        End Select
    End Sub
    Protected Sub ShowIcon(ByVal icon As MessageBoxIcon)
        ' Stays Nothing for MessageBoxIcon.None, which leaves the picture box empty.
        Dim img As Image = Nothing

        Select Case icon
            Case MessageBoxIcon.Asterisk : img = SystemIcons.Information.ToBitmap
            Case MessageBoxIcon.Question : img = SystemIcons.Question.ToBitmap
            Case MessageBoxIcon.Error : img = SystemIcons.Error.ToBitmap
            Case MessageBoxIcon.Information : img = SystemIcons.Asterisk.ToBitmap
            Case MessageBoxIcon.Exclamation : img = SystemIcons.Exclamation.ToBitmap
            Case MessageBoxIcon.Stop : img = SystemIcons.Hand.ToBitmap
            Case MessageBoxIcon.Warning : img = SystemIcons.Warning.ToBitmap
        End Select

        PictureBox1.Image = img
    End Sub

    Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
        'Purpose:    To provide a custom message box 
        'Arguments:  text as string, caption as string,buttons as messagebox.buttons,
        '            icon as messagebox.icon
        'Return:     A dialogResult enum item

        SystemSounds.Asterisk.Play()

        ' A new instance, and so a new form, is built on every call, because Display disposes the
        ' form it showed.
        Dim oMessageBox As New MyMessageBox
        oMessageBox.ShowButtons(buttons)
        oMessageBox.ShowIcon(icon)
        oMessageBox.Text = text
        oMessageBox.Caption = caption
        oMessageBox.Display()

        ' Display has returned, so the form is closed and this is the value btnClicked stored,
        ' or Cancel if the form closed without a button click.
        Return dialogResult
    End Function

End Class
End Namespace
