' A Theme is a record of a name and two colours, and the instance made by the public constructor
' also serves as the list of all themes. That constructor fills Themes with eleven entries made by
' the private constructor. Show looks one up by its display name and paints a form with its
' colours. The User entry copies its colours from My.Settings at construction, so later changes to
' those settings appear only in a newly constructed Theme.
Imports System.Drawing

Namespace Encode_It
Class Theme

    Private tName As String
    Private bColor As Color
    Private fColor As Color

    Public ReadOnly Property Name() As String
        Get
            Return tName
        End Get
    End Property
    Public ReadOnly Property BackGroundColor() As Color
        Get
            Return bColor
        End Get
    End Property
    Public ReadOnly Property ForeGroundColor() As Color
        Get
            Return fColor
        End Get
    End Property

    ''' <summary>
    ''' Values start at 1, so User is 2 and Chameleon is 11.
    ''' </summary>
    Enum Style As Byte
        None = 1
        User
        August
        MostlyCloudy
        Desert
        Midnight
        Peach
        Pigskin
        RainyDay
        SunRise
        Chameleon
    End Enum

    ''' <summary>
    ''' List controls such as ComboBox display an item's ToString, so a Theme appears by its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return tName
    End Function

    ''' <summary>
    ''' The field initializer runs for every constructor, so each entry built by the private
    ''' constructor holds its own empty collection; only the instance from the public constructor is
    ''' populated. Collection indexes start at 1.
    ''' </summary>
    Public Themes As New Collection
    Public Sub New()
        Themes.Add(New Theme(Style.None, _
                             "None", _
                             SystemColors.ControlText, _
                             SystemColors.Control))

        Themes.Add(New Theme(Style.None, _
                             "User", _
                             My.Settings.sForeColor, _
                             My.Settings.sBackColor))

        Themes.Add(New Theme(Style.August, _
                             "August", _
                             Color.DarkSalmon, _
                             Color.SaddleBrown))

        ' Both colours are Color.Empty, so Show changes neither and the form keeps its current
        ' colours.
        Themes.Add(New Theme(Style.Chameleon, _
                             "Chameleon", _
                             Color.Empty, _
                             Color.Empty))

        Themes.Add(New Theme(Style.MostlyCloudy, _
                             "Mostly Cloudy", _
                             Color.MidnightBlue, _
                             Color.Silver))

        Themes.Add(New Theme(Style.Desert, _
                             "Desert", _
                             Color.Black, _
                             Color.BurlyWood))

        Themes.Add(New Theme(Style.Midnight, _
                             "Midnight", _
                             Color.WhiteSmoke, _
                             Color.Black))

        Themes.Add(New Theme(Style.Peach, _
                             "Peach", _
                             Color.Black, _
                             Color.PeachPuff))

        Themes.Add(New Theme(Style.Peach, _
                             "Pigskin", _
                             Color.MintCream, _
                             Color.Maroon))

        Themes.Add(New Theme(Style.RainyDay, _
                             "Rainy day", _
                             Color.DarkBlue, _
                             Color.LightGray))

        Themes.Add(New Theme(Style.SunRise, _
                             "Sun Raise", _
                             Color.Black, _
                             Color.NavajoWhite))

    End Sub

    ''' <summary>
    ''' Applies the colours of the theme named ThemeName to frm. An unknown name changes nothing,
    ''' and an empty colour (Chameleon) leaves the form's own colour in place.
    ''' </summary>
    Public Sub Show(ByVal ThemeName As String, ByVal frm As Form)
        ' Compares against the display strings given above, such as "Mostly Cloudy", not against
        ' the Style names.
        For Each t As Theme In Themes
            If t.Name = ThemeName Then
                If Not t.ForeGroundColor.IsEmpty Then frm.ForeColor = t.ForeGroundColor
                If Not t.BackGroundColor.IsEmpty Then frm.BackColor = t.BackGroundColor
                ' The first matching name wins.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes foreground before background; passing them the other way round swaps the form's
    ''' colours.
    ''' </summary>
    Private Sub New(ByVal tStyle As Style, ByVal t_Name As String, ByVal fg_Color As Color, ByVal bg_Color As Color)
        tName = t_Name
        bColor = bg_Color
        fColor = fg_Color
    End Sub

End Class
End Namespace
