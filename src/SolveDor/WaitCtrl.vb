Namespace Encode_It
''' <summary>
''' Small "please wait" indicator: a ring of dots turns at the left while the control is
''' visible, and its Text is drawn beside it. Callers only set Text and Visible.
''' </summary>
Friend Class WaitCtrl
    Inherits System.Windows.Forms.UserControl

    Private Const DotCount As Integer = 8
    Private WithEvents tmrSpin As New System.Windows.Forms.Timer
    ' Index of the lead (darkest) dot; the dots behind it fade out.
    Private spinStep As Integer = 0

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or _
                    ControlStyles.SupportsTransparentBackColor, True)
        tmrSpin.Interval = 100
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then tmrSpin.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The ring only turns while the control can be seen.
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        tmrSpin.Enabled = Me.Visible
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        Me.Invalidate()
    End Sub

    Private Sub tmrSpin_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSpin.Tick
        spinStep = (spinStep + 1) Mod DotCount
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim h As Integer = Me.ClientSize.Height
        ' The ring fills a square at the left edge with a 3 px margin.
        Dim d As Integer = Math.Max(8, h - 6)
        Dim cx As Single = 3 + d / 2.0F
        Dim cy As Single = h / 2.0F
        Dim dot As Single = d / 5.0F
        Dim r As Single = (d - dot) / 2.0F

        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For i As Integer = 0 To DotCount - 1
            Dim age As Integer = (spinStep - i + DotCount) Mod DotCount
            Dim alpha As Integer = 255 - age * (220 \ DotCount)
            Dim angle As Double = i * 2 * Math.PI / DotCount
            Using b As New SolidBrush(Color.FromArgb(alpha, Me.ForeColor))
                g.FillEllipse(b, CSng(cx + r * Math.Cos(angle) - dot / 2), CSng(cy + r * Math.Sin(angle) - dot / 2), dot, dot)
            End Using
        Next

        ' Message to the right of the ring, cut with "..." when it does not fit.
        Dim txtRect As New Rectangle(d + 9, 0, Math.Max(0, Me.ClientSize.Width - d - 9), h)
        TextRenderer.DrawText(g, Me.Text, Me.Font, txtRect, Me.ForeColor, _
                              TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or _
                              TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
    End Sub
End Class
End Namespace
