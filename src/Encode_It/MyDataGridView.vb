' A DataGridView that configures itself in its constructor. It first sets fixed size, anchoring
' and behaviour, then adds one column per entry of MyConst.dgColumns. Five named entries become
' two-state checkbox columns and the rest become text columns. Filename and Comments share the
' width left over, while every other column sizes to its visible content. The lookups by name at
' the end require dgColumns to contain both Filename and Comments.
Namespace Encode_It
Public Class MyDataGridView
    Inherits DataGridView
    Public Sub New()
        dgvDimensions()
        dgvFormat()
    End Sub

    Private Sub dgvDimensions()
        With Me
            SetDgvSize(Me)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' Users cannot type into cells; only code that calls BeginEdit can start an edit.
            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
            .GridColor = System.Drawing.SystemColors.ControlLight
            .Location = New System.Drawing.Point(9, 24)
            .RowHeadersVisible = False
            .RowHeadersWidth = 15
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .TabIndex = 0
            .Name = "DG1"
            .DoubleBuffered = True
        End With
    End Sub
    Private Sub dgvFormat()
        With Me
            Dim i As Int32
            '' add Columns
            For i = 0 To MyConst.dgColumns.GetUpperBound(0)
                ' Names must match exactly; Or evaluates every comparison, unlike OrElse.
                If MyConst.dgColumns(i).Equals("2-Pass") Or _
            MyConst.dgColumns(i).Equals("Hi-Q") Or _
            MyConst.dgColumns(i).Equals("Encode") Or _
            MyConst.dgColumns(i).Equals("- Ad(s)") Or _
            MyConst.dgColumns(i).Equals("Demux") Then
                    ' False makes the column two-state, checked or unchecked, with no
                    ' indeterminate value.
                    Dim dgcbC As New DataGridViewCheckBoxColumn(False)
                    dgcbC.Name = MyConst.dgColumns(i)
                    dgcbC.HeaderText = MyConst.dgColumns(i)
                    .Columns.Add(dgcbC)
                Else
                    .Columns.Add(MyConst.dgColumns(i), MyConst.dgColumns(i))
                End If
                '' Set AutoSizeMode
                If .Columns(i).Name <> "Filename" And .Columns(i).Name <> "Comments" Then
                    .Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                End If
                '' Set Tool Tips
                .Columns(i).ToolTipText = getColToolTips(.Columns(i).Name)
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            '' Hide Diagnostic Cols
            HideDiagnosticCols(.Columns)

            '' Format Rows
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' These lookups return Nothing if the name is absent from dgColumns, and the property
            ' sets that follow would then fail.
            .Columns("Filename").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Filename").MinimumWidth = 65
            ' Only Filename and Comments stay in Fill mode, so spare width splits 500:300 between
            ' them; 800 spare pixels give 500 and 300.
            .Columns("Filename").FillWeight = 500
            .Columns("Comments").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Comments").MinimumWidth = 65
            .Columns("Comments").FillWeight = 300
            .ForeColor = Color.Black
        End With

        Dim lstview As New ListView

    End Sub
End Class
End Namespace
