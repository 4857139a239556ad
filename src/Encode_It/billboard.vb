Namespace Encode_It
''' <summary>
''' Shows each message for the interval, then fades a BackColor overlay over it. The text is swapped
''' while hidden, the overlay fades away again, and the cycle repeats.
''' </summary>
Public Class BillBoard


#Region "Initialize"

    Public Sub New()

        ' Initialize Control Components
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' iFadeDelay is the milliseconds per fade step. A full fade takes 100 steps, so 10 ms gives
    ''' about one second each way. iShowMessageInterval is in seconds.
    ''' </summary>
    Public Sub New(ByVal iMessages() As String, _
                   ByVal iDisplayFont As Font, _
                   ByVal iFadeDelay As Integer, _
                   ByVal iShowMessageInterval As Integer)

        ' Initialize Control Components
        InitializeComponent()

        MessageLabel.BorderStyle = BorderStyle.None
        pItems = iMessages
        Font = iDisplayFont

        ' Store fade delay and message interval
        pFadeDelay = iFadeDelay
        pShowMessageInterval = iShowMessageInterval

    End Sub

    Public Sub Start()

        ' Start
        MessageLabel.Text = pItems(0)
        MessageLabel.BorderStyle = BorderStyle.None

        ' Initialize Timers
        InitTimers()

    End Sub

    Public Sub [Stop]()

        ' Stop and dispose timers
        Dim t As Timers.Timer
        ' Entries are Nothing until Start has run, so the check lets Stop be called before Start.
        For Each t In AllTimers
            If Not t Is Nothing Then
                t.Stop()
                t.Dispose()
            End If
        Next

    End Sub

#End Region

#Region "Properties"

    <System.ComponentModel.Category("Appearance")> _
    Public Property Messages() As String()
        Get
            Return pItems
        End Get
        Set(ByVal value As String())
            pItems = value
        End Set
    End Property

    ''' <summary>
    ''' This is the delay per step, not the total fade time. It takes effect only at the next Start,
    ''' because the timers are created there.
    ''' </summary>
    <System.ComponentModel.Description("Get or set fade Duration."), _
    System.ComponentModel.Category("Behavior")> _
    Public Property FadeDuration() As Double
        Get
            Return pFadeDelay
        End Get
        Set(ByVal value As Double)
            pFadeDelay = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds.
    ''' </summary>
    <System.ComponentModel.Category("Behavior")> _
    Public Property ShowMessageDuration() As Integer
        Get
            Return pShowMessageInterval
        End Get
        Set(ByVal value As Integer)
            pShowMessageInterval = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue("TopRight")> _
    Public Property TextAlign() As ContentAlignment
        Get
            Return MessageLabel.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            MessageLabel.TextAlign = value
        End Set
    End Property

#End Region

#Region " Private Variables "

    Private WithEvents FadeOutTimer As Timers.Timer
    Private WithEvents FadeInTimer As Timers.Timer
    Private WithEvents pShowMessageTimer As Timers.Timer
    ''' <summary>
    ''' This initializer runs before any timer exists, so every entry starts as Nothing.
    ''' </summary>
    Private AllTimers() As Timers.Timer = {FadeOutTimer, FadeInTimer, pShowMessageTimer}
    Private pAlphaValue As Integer
    Private pMsgIndex As Integer
    Private pItems() As String
    Private pFadeDelay As Double = 10
    Private pShowMessageInterval As Integer = 10

#End Region
    
#Region " Timers "

    ''' <summary>
    ''' Sets up the values for the Timers.
    ''' </summary>
    Private Sub InitTimers()
        ' Create a new instance of the timer control.
        FadeInTimer = New Timers.Timer(pFadeDelay)
        ' SynchronizingObject raises Elapsed on the control's UI thread, so the handlers can touch
        ' MessageLabel directly.
        FadeInTimer.SynchronizingObject = Me

        FadeOutTimer = New Timers.Timer(pFadeDelay)
        FadeOutTimer.SynchronizingObject = Me

        ' Seconds to milliseconds: 10 becomes 10,000.
        pShowMessageTimer = New Timers.Timer(1000 * pShowMessageInterval)
        pShowMessageTimer.SynchronizingObject = Me

        ' The array is rebuilt so that Stop reaches the timers actually created here.
        AllTimers = New Timers.Timer() {FadeOutTimer, FadeInTimer, pShowMessageTimer}

        pShowMessageTimer.Start()

    End Sub

    ''' <summary>
    ''' Stops OffTimer and starts OnTimer
    ''' </summary>
    ''' <param name="OnTimer">The Timer that will start</param>
    ''' <param name="OffTimer">The Timer that will stop</param>
    Private Sub StopStartTimer(ByVal OnTimer As Timers.Timer, ByVal OffTimer As Timers.Timer)
        OffTimer.Stop()
        OnTimer.Start()
    End Sub

    ''' <summary>
    ''' Occurs every ShowMessageInterval (seconds)
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles pShowMessageTimer.Elapsed
        ' The show timer fires once per message and then hands over to the fade-out.
        StopStartTimer(FadeOutTimer, pShowMessageTimer)
    End Sub

    Private Sub MessageLabel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' Draw the label painting the alpha channel 
        ' according to the pAlphaValue variable.

        Using myBrush As New SolidBrush(Color.FromArgb(pAlphaValue * 255 / 100, BackColor))
            e.Graphics.FillRectangle(myBrush, e.ClipRectangle)
        End Using

    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' OnResize, adjust the size of the label.
        MyBase.OnResize(e)
        ' Keeps the label covering the whole control, so the overlay does too.
        MessageLabel.Size = Size

    End Sub
    Private Sub FadeOut_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles FadeOutTimer.Elapsed

        ' At 100 the overlay is opaque, so the text swap below cannot be seen.
        If pAlphaValue <= 99 Then
            ' Slowly increase the label alpha channel over the current message
            pAlphaValue += 1
            MessageLabel.Refresh()
        Else
            ' At the end of the list of messages, start over
            Dim UpperBound As Integer = pItems.GetUpperBound(0)
            ' Wraps back to the first message after the last one. A single message simply repeats.
            If pMsgIndex >= UpperBound Then
                pMsgIndex = 0
            Else
                pMsgIndex += 1
            End If

            MessageLabel.Text = pItems(pMsgIndex)
            ' Set each timer to the appropriate state
            StopStartTimer(FadeInTimer, FadeOutTimer)
        End If

    End Sub

    Private Sub FadeIn_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles FadeInTimer.Elapsed

        If pAlphaValue >= 1 Then
            ' Slowly decrease the label alpha channel back to 0.
            pAlphaValue -= 1
            MessageLabel.Refresh()
        Else
            ' Stop the Fade In Timer
            StopStartTimer(pShowMessageTimer, FadeInTimer)
        End If
    End Sub

#End Region

End Class
End Namespace
