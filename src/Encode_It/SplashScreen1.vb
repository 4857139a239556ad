' Splash form that paints a white-to-light-blue gradient and shows a loading label with a counter
' that goes up on each timer tick. The timer starts in Load and is stopped and disposed when the
' form is disposed.
Namespace Encode_It
Public NotInheritable Class SplashScreen1

    Private WithEvents frmTimer As New Timer
    Private tick As Integer = 0

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Double-buffered user painting with redraw on resize lets OnPaint redraw the whole
            ' gradient without flicker when the size changes.
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Me.lblLoadGui.Text = "Loading " & My.Application.Info.ProductName & " GUI"
            ' A 1 ms interval asks for the fastest tick, but a WinForms timer fires much less
            ' often, so the "ms" figure counts ticks, not elapsed milliseconds.
            Me.frmTimer.Interval = 1
            Me.frmTimer.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub frmTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles frmTimer.Tick
        Me.lblLoadGui.Text = "Loading " & My.Application.Info.ProductName & " GUI..." & vbNewLine & tick & " ms"
        tick = tick + 1
    End Sub
    Private Sub SplashScreen1_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed
        Me.frmTimer.Stop()
        Me.frmTimer.Dispose()
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            MyBase.OnPaint(e)
            With e.Graphics
                ' The gradient runs from x = 0 to the form width, so the colour shifts from left
                ' to right.
                Using lg As New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(Me.Width, 0), Color.White, Color.LightBlue)
                    .FillRectangle(lg, Me.ClientRectangle)
                End Using
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
End Namespace
