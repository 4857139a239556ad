' Builds the job grid as a DataGridView subclass: the constructor first sets size, anchoring and
' behaviour, then adds one column per dgColumns entry. The size comes from MainFrm.grpOutput at
' construction time, so that group box must already have its size. Users can select whole rows but
' cannot add, delete, resize or edit them.
Namespace Encode_It
Public Class MyDataGridViewCtrl
    Inherits DataGridView

    Public Sub New()
        MyBase.New()
        dgvDimensions()
        dgvFormat()

    End Sub

    Private Sub dgvDimensions()
        ' The grid is the group box size less 39 px of width and 77 px of height, so a 600 x 400
        ' box gives 561 x 323. The four-side anchor then keeps the grid resizing with the box.
        With Me
            'DG1 row and column positions.             
            Dim NewSize As New Size(MainFrm.grpOutput.Size.Width - 39, MainFrm.grpOutput.Size.Height - 77)

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right)
            'Fill DG1 cells to fill box size
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' With EditProgrammatically, a cell enters edit mode only when code calls BeginEdit,
            ' so clicks and typing never change values.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .GridColor = SystemColors.ControlLight
            .Location = New Point(9, 26)
            .RowHeadersVisible = False
            .RowHeadersWidth = 15
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Size = NewSize
            .TabIndex = 0
            .Name = "DG1"
        End With

    End Sub

    Private Sub dgvFormat()
        Dim dgvChkBoxColumn As DataGridViewCheckBoxColumn

        With Me
            'Add column holders
            For i As Integer = 0 To dgColumns.GetUpperBound(0)
                ' The five flag columns become two-state check box columns, since the False
                ' argument turns off the indeterminate state. Every other entry becomes a text
                ' column whose name and header are the same string.
                If dgColumns(i).Equals(dgTwoPass) Or _
                    dgColumns(i).Equals(dgHiQ) Or _
                    dgColumns(i).Equals(dgEncode) Or _
                    dgColumns(i).Equals(dgAds) Or _
                    dgColumns(i).Equals(dgDemux) Then
                    dgvChkBoxColumn = New DataGridViewCheckBoxColumn(False)
                    dgvChkBoxColumn.Name = dgColumns(i)
                    dgvChkBoxColumn.HeaderText = dgColumns(i)
                    .Columns.Add(dgvChkBoxColumn)
                Else
                    .Columns.Add(dgColumns(i), dgColumns(i))
                End If

                ' Columns(i) is the column just added, because the grid starts empty and adds one
                ' column per pass. All columns except Filename and Comments size to their
                ' displayed content, which leaves those two in Fill mode.
                If Not .Columns(i).Name = "Filename" And Not .Columns(i).Name = "Comments" Then
                    .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                End If
                .Columns(i).ToolTipText = getColToolTips(.Columns(i).Name)
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'Set invisible columns
            HideDiagnosticCols(.Columns)

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Filename").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Filename").MinimumWidth = 65
            ' Only the two fill columns share the leftover width, in the ratio 500:300, so 400 px
            ' of spare space gives Filename 250 px and Comments 150 px, each kept at least 65 px
            ' wide.
            .Columns("Filename").FillWeight = 500
            .Columns("Comments").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Comments").MinimumWidth = 65
            .Columns("Comments").FillWeight = 300
            .ForeColor = Color.Black
        End With

    End Sub

End Class
End Namespace
