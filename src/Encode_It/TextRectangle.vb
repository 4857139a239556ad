' Models a block of on-screen text: its name, text, font, colours, location and format flags, with
' a bounding Rectangle kept sized to the measured text. Setters that change appearance raise
' TextChanged so a listener can redraw, while the NoRedraw setters change the same state without
' raising it. This lets several changes be made before one redraw. MouseDown, OffsetLocation and
' the location strings are stored values with no logic in this class.
Namespace Encode_It
Public Class TextRectangle
    Public Event TextChanged()

    ''' <summary>
    ''' The name is the key in BackGroundMaker's collection and the prefix of the settings keys. The
    ''' rectangle is sized to the text at once. Color.Empty as back colour leaves the background
    ''' unfilled. The highlight colours start as the system selection colours.
    ''' </summary>
    Public Sub New(ByVal iName As String, ByVal iText As String, ByVal iBackColor As Color, ByVal iLocation As Point, ByVal iFont As Font, ByVal iFlags As TextFormatFlags)
        vName = iName
        vText = iText
        vBackColor = iBackColor
        vLocation = iLocation
        vFont = iFont
        vFlags = iFlags
        hlBackColor = SystemColors.Highlight
        hlForeColor = SystemColors.HighlightText
        hlBorderColor = Color.Yellow
        ' Runs last, because measuring reads the text, font, flags and location set above.
        SetRectSize()
    End Sub
    ''' <summary>
    ''' Only stored here; nothing in this class reads it.
    ''' </summary>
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

    ''' <summary>
    ''' The constructor does not set this, so it stays Color.Empty until assigned.
    ''' </summary>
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
    ''' <summary>
    ''' Changes the same field as ForeColor but raises no TextChanged.
    ''' </summary>
    Public WriteOnly Property SetTextColorNoRedraw As Color
        Set(value As Color)
            vForeColor = value
        End Set
    End Property
    ''' <summary>
    ''' Sets the back and fore colours together with a single TextChanged instead of two.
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
    ''' Stores the highlight colours without raising TextChanged.
    ''' </summary>
    Public Sub SetHighLightedColors(ByVal iBackColor As Color, ByVal iForeColor As Color, ByVal iBorderColor As Color)
        hlBackColor = iBackColor
        hlForeColor = iForeColor
        hlBorderColor = iBorderColor
    End Sub

    ReadOnly Property Name() As String
        Get
            Return vName
        End Get
    End Property
    ''' <summary>
    ''' Re-measures before raising the event, so handlers see the new Rectangle.
    ''' </summary>
    Property Text() As String
        Get
            Return vText
        End Get
        Set(ByVal Value As String)
            vText = Value
            SetRectSize()
            RaiseEvent TextChanged()
        End Set
    End Property
    ''' <summary>
    ''' Same as Text but raises no TextChanged; the Rectangle is still re-measured.
    ''' </summary>
    Property TextNoRedraw() As String
        Get
            Return vText
        End Get
        Set(ByVal Value As String)
            vText = Value
            SetRectSize()
        End Set
    End Property
    Property Font() As Font
        Get
            Return vFont
        End Get
        Set(ByVal Value As Font)
            vFont = Value
            SetRectSize()
            RaiseEvent TextChanged()
        End Set
    End Property
    WriteOnly Property SetFontNoReDraw() As Font
        Set(ByVal value As Font)
            vFont = value
            SetRectSize()
        End Set
    End Property
    ''' <summary>
    ''' Moves the rectangle without re-measuring, since only its position changes.
    ''' </summary>
    WriteOnly Property SetLocationNoReDraw As Point
        Set(ByVal value As Point)
            vLocation = value
            vRectangle.Location = value
        End Set
    End Property


    ''' <summary>
    ''' Only stored; nothing here converts it into Location.
    ''' </summary>
    Property xLocationString() As String
        Get
            Return xLocString
        End Get
        Set(ByVal value As String)
            xLocString = value
        End Set
    End Property
    Property yLocationString() As String
        Get
            Return yLocString
        End Get
        Set(ByVal value As String)
            yLocString = value
        End Set
    End Property
    ''' <summary>
    ''' Keeps the rectangle's position in step with Location, so Rectangle always reflects where the
    ''' text is.
    ''' </summary>
    Property Location() As Point
        Get
            Return vLocation
        End Get
        Set(ByVal Value As Point)
            vLocation = Value
            vRectangle.Location = Value
            RaiseEvent TextChanged()
        End Set
    End Property

    ReadOnly Property FormatFlags() As TextFormatFlags
        Get
            Return vFlags
        End Get
    End Property
    ReadOnly Property Rectangle() As Rectangle
        Get
            Return vRectangle
        End Get
    End Property
    ''' <summary>
    ''' Measures with the object's own format flags; a Size(0,0) proposed size leaves the
    ''' measurement unconstrained.
    ''' </summary>
    Private Sub SetRectSize()
        Dim s As Size = TextRenderer.MeasureText(vText, vFont, New Size(0, 0), vFlags)
        vRectangle = GetMyRectange(vLocation, s)
    End Sub

    Private vMouseDown As Boolean
    Private vOffsetLocation As Point
    Private vForeColor As Color
    Private vBackColor As Color
    Private hlForeColor As Color
    Private hlBackColor As Color
    Private hlBorderColor As Color

    Private vName As String
    Private xLocString As String
    Private yLocString As String
    Private vLocation As Point
    Private vText As String
    Private vFont As Font
    Private vFlags As TextFormatFlags
    Private vRectangle As Rectangle
End Class
End Namespace
