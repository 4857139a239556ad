' Counts down from 30 seconds on a one-second timer, then calls XP_ShutDown.ShutDnSystem with this
' form. A Stopwatch times the countdown, so late ticks do not slow it. Cancel stops both and
' closes the form.
Namespace Encode_It
Public Class CountDown
    Private Const CountDnTimer As Byte = 30
    Private tCountDn As System.Windows.Forms.Timer = New System.Windows.Forms.Timer
    Private SW As Stopwatch = New Stopwatch
    Const msg As String = " - Second(s) left till shutdown"

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        tCountDn.Stop()
        SW.Stop()
        Me.Close()
    End Sub

    Private Sub tCountDn_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If SW.Elapsed.TotalSeconds >= CountDnTimer Then
            SW.Stop()
            tCountDn.Stop()
            XP_ShutDown.ShutDnSystem(Me)
        End If
        ' CLng rounds, so 2.6 elapsed seconds shows 28 left. The label is still rewritten after
        ' ShutDnSystem returns.
        lblCountDn.Text = CountDnTimer - CLng(SW.Elapsed.TotalSeconds) & msg
    End Sub

    Private Sub CountDown_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        tCountDn.Interval = 1000
        AddHandler tCountDn.Tick, AddressOf tCountDn_Tick
        tCountDn.Start()
        SW.Start()

        Dim formObj As Theme = New Theme
        lblCountDn.Text = CountDnTimer & msg
    End Sub


End Class
End Namespace
