' An owner-drawn, header-less details list whose first column is stretched to the client width on
' each resize. Selected rows are painted with the system highlight colours, and the selection is
' dropped when the control loses focus.
Imports System.Windows.Forms
Imports System.Drawing

Namespace Encode_It
Public Class MyListView
    Inherits ListView

    Public Sub New()
        OwnerDraw = True
        Scrollable = True
        FullRowSelect = True
        View = View.Details
        HeaderStyle = ColumnHeaderStyle.None
        DoubleBuffered = True
        MultiSelect = True
        HideSelection = True
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If Me.Columns.Count > 0 Then
            Me.Columns(0).Width = Me.ClientSize.Width
        End If
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawListViewItemEventArgs)
        e.DrawBackground()
        If (e.State And ListViewItemStates.Selected) = ListViewItemStates.Selected Then
            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            ' DrawText uses the item's ForeColor, so it is set before drawing in both branches.
            e.Item.ForeColor = SystemColors.HighlightText
            e.DrawText(TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding)
        Else
            e.Item.ForeColor = SystemColors.WindowText
            e.DrawText(TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding)
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' Code that reads SelectedItems after focus has moved elsewhere finds it empty.
        Me.SelectedItems.Clear()
    End Sub
End Class
End Namespace
