' Keeps a piece of text together with its font, colors, location and a cached bounding rectangle,
' so that other code can draw it. Changing the text or font remeasures the rectangle with
' TextRenderer, while changing the location only moves it. Setters that change what is seen raise
' TextChanged so a listener can redraw. The NoRedraw variants update the same fields without the
' event, so several changes can be followed by one redraw.
Namespace Encode_It
Public Class TextRectangle
    Private vName As String
    Private vText As String
    Private vForeColor As Color
    Private vBackColor As Color
    Private hlForeColor As Color
    Private hlBackColor As Color
    Private hlBorderColor As Color
    ''' <summary>
    ''' Raised only by ForeColor, BackColor, SetColors, Text, Font and Location. The other setters,
    ''' including the NoRedraw ones and SetHighLightedColors, change state silently.
    ''' </summary>
    Public Event TextChanged()

    Private xLocString As String
    Private yLocString As String
    Private vLocation As Point
    Private vFont As Font
    Private vFlags As TextFormatFlags
    Private vRectangle As Rectangle
    ''' <summary>
    ''' vMouseDown and vOffsetLocation hold drag state for callers, and nothing else in this class
    ''' reads or sets them.
    ''' </summary>
    Private vMouseDown As Boolean
    Private vOffsetLocation As Point


    Public Property MouseDown() As Boolean
        Get
            Return vMouseDown
        End Get
        Set(ByVal value As Boolean)
            vMouseDown = value
        End Set
    End Property

    Public Property OffsetLocation() As Point
        Get
            Return vOffsetLocation
        End Get
        Set(ByVal value As Point)
            vOffsetLocation = value
        End Set
    End Property

    Public Property ForeColor() As Color
        Get
            Return vForeColor
        End Get
        Set(ByVal value As Color)
            vForeColor = value
            RaiseEvent TextChanged()
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return vBackColor
        End Get
        Set(ByVal value As Color)
            vBackColor = value
            RaiseEvent TextChanged()
        End Set
    End Property

    Public WriteOnly Property SetTextColorNoRedraw() As Color
        Set(ByVal value As Color)
            vForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Sets both the back and fore colors before raising TextChanged once for the pair.
    ''' </summary>
    Public Sub SetColors(ByVal iBackColor As Color, ByVal iForeColor As Color, ByVal iBorderColor As Color)
        vBackColor = iBackColor
        vForeColor = iForeColor
        RaiseEvent TextChanged()
    End Sub

    Public ReadOnly Property HighLightForeColor() As Color
        Get
            Return hlForeColor
        End Get

    End Property

    Public ReadOnly Property HighLightBorderColor() As Color
        Get
            Return hlBorderColor
        End Get

    End Property

    Public ReadOnly Property HighLightBackColor() As Color
        Get
            Return hlBackColor
        End Get
    End Property

    ''' <summary>
    ''' Highlight colors are only stored and no event is raised, so a redraw must be triggered
    ''' separately.
    ''' </summary>
    Public Sub SetHighLightedColors(ByVal iBackColor As Color, ByVal iForeColor As Color, ByVal iBorderColor As Color)
        hlBackColor = iBackColor
        hlForeColor = iForeColor
        hlBorderColor = iBorderColor
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return vName
        End Get
    End Property

    ''' <summary>
    ''' Measures with a zero proposed size and vFlags, which this class never assigns. The measured
    ''' size then replaces the whole rectangle, placed at vLocation.
    ''' </summary>
    Private Sub SetRectSize()
        Dim p As New Size(0, 0)
        Dim s As Size = TextRenderer.MeasureText(vText, vFont, p, vFlags)
        vRectangle = Methods.GetMyRectange(vLocation, s)
    End Sub

    Public Property Text() As String
        Get
            Return vText
        End Get
        Set(ByVal value As String)
            vText = value
            ' The rectangle is remeasured before the event fires, so listeners see the new bounds.
            SetRectSize()
            RaiseEvent TextChanged()
        End Set
    End Property

    Public Property TextNoRedraw() As String
        Get
            Return vText
        End Get
        Set(ByVal value As String)
            vText = value
            SetRectSize()
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return vFont
        End Get
        Set(ByVal value As Font)
            vFont = value
            SetRectSize()
            RaiseEvent TextChanged()
        End Set
    End Property

    Public WriteOnly Property SetFontNoReDraw() As Font
        Set(ByVal value As Font)
            vFont = value
            SetRectSize()
        End Set
    End Property

    Public WriteOnly Property SetLocationNoReDraw() As Point
        Set(ByVal value As Point)
            vLocation = value
            ' Moves the rectangle together with vLocation, so the bounds stay in step without
            ' remeasuring.
            vRectangle.Location = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, and this class never turns these strings into a Location.
    ''' </summary>
    Public Property xLocationString() As String
        Get
            Return xLocString
        End Get
        Set(ByVal value As String)
            xLocString = value
        End Set
    End Property

    Public Property yLocationString() As String
        Get
            Return yLocString
        End Get
        Set(ByVal value As String)
            yLocString = value
        End Set
    End Property

    Public Property Location() As Point
        Get
            Return vLocation
        End Get
        Set(ByVal value As Point)
            vLocation = value
            vRectangle.Location = value
            RaiseEvent TextChanged()
        End Set
    End Property

    Public ReadOnly Property FormatFlags() As TextFormatFlags
        Get
            Return vFlags
        End Get
    End Property

    Public ReadOnly Property Rectangle() As Rectangle
        Get
            Return vRectangle
        End Get

    End Property

End Class
End Namespace
