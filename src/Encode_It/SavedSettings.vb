' Builds the Play, Movie and ExtraInfo labels for one screen from settings strings stored in
' My.Settings under "TabSettings" followed by a screen number. Each value is looked up through
' sGet, using an enum member's name (such as "txtPlayFnt") as the key. Fonts, colours, rectangles
' and locations are recomputed from the settings on every read. Rectangles come from measuring the
' text with TextRenderer, and locations turn either numbers or alignment words into coordinates
' relative to MyScreen.ActiveTvSafeRectF. The constructor wraps a long movie title onto two lines
' before the three MyLabel records are added to Items.
Imports Encode_It

Namespace Encode_It
Public Class SavedSettings
    ''' <summary>
    ''' These lists hold enum member names, filled by ArrayBuilder. Indexing a list by an enum value
    ''' gives the setting key, which works because each enum's values run 0, 1, 2… and Enum.GetNames
    ''' returns names in value order.
    ''' </summary>
    Private Label_Color As New List(Of String)
    Private Label_Loc As New List(Of String)
    Private Label_Font As New List(Of String)
    Private Label_Text As New List(Of String)
    Private BackGroundColor As New List(Of String)

    ''' <summary>
    ''' The member names themselves are the setting keys, so renaming a member changes which setting
    ''' is read.
    ''' </summary>
    Private Enum lblText
        txtMovieText = 0
        txtPlayText = 1
        txtExtraInfoText = 2
    End Enum
    Private Enum lblForeColors As Byte
        txtMovieColor = 0
        txtPlayColor = 1
        txtExtraInfoColor = 2
    End Enum
    Private Enum lblLocations As Byte
        txtMovieLocX = 0
        txtMovieLocY = 1
        txtPlayLocX = 2
        txtPlayLocY = 3
        txtExtraInfoLocX = 4
        txtExtraInfoLocY = 5
    End Enum
    ''' <summary>
    ''' The values must stay contiguous from 0, because each value is also the position of its name
    ''' in Label_Font.
    ''' </summary>
    Private Enum lblFonts
        txtMovieFnt = 0
        txtPlayFnt = 1
        txtExtraInfoFnt = 2
        txtMovieFntSz = 3
        txtPlayFntSz = 4
        txtExtraInfoFntSz = 5
        txtMovieFntStyle = 6
        txtPlayFntStyle = 7
        txtExtraInfoFntStyle = 8
    End Enum
    Private Enum BackGroundColors
        BackGroundColor = 0
    End Enum

    ''' <summary>
    ''' With an empty title, only the key lists are built and Items stays empty.
    ''' </summary>
    Public Sub New(Optional ByVal mvTitle As String = "")
        ArrayBuilder()
        If mvTitle = "" Then Exit Sub

        ' MovieTitle must be set before the next lines run, because MovieLocation and
        ' MovieRectangle(MovieTitle) measure the wrapped text.
        MovieTitle = getLines(mvTitle)

        ' The labels are keyed "Play", "Movie" and "ExtraInfo" in Items, and each one reads its
        ' values from the current MyScreen.Type.
        Items.Add(New MyLabel("Play", PlayText, PlayLocation, PlayFont, PlayRectangle, PlayRGB), "Play")
        Items.Add(New MyLabel("Movie", MovieTitle, MovieLocation, MovieFont, MovieRectangle(MovieTitle), MovieRGB), "Movie")
        Items.Add(New MyLabel("ExtraInfo", Me.ExtraInfoText(255), ExtraInfoLocation, ExtraInfoFont, ExtraInfoRectangle, ExtraInfoRGB), "ExtraInfo")
    End Sub
    ''' <summary>
    ''' Returns the title unchanged when it fits the TV-safe width. Otherwise it keeps the longest
    ''' prefix that fits as line one and the longest fitting part of the rest as line two. When line
    ''' two had to be cut, its last four characters are replaced by "...". For example, if 10
    ''' characters fit and the title has 25, line one is characters 0–9, and line two is 6
    ''' characters plus "...". Splits can fall mid-word.
    ''' </summary>
    Private Function getLines(ByVal inStr As String) As String
        Dim tempMovieTitle As String = ""
        Dim tmp2 As String = ""
        Try
            Dim dWid As Integer = ActiveTvSafeRectF.Width
            If MovieRectangle(inStr).Width <= dWid Then Return inStr
            Dim mTitle As String = inStr
            Dim x As Integer = 0
            ' The loop runs up to Length inclusive, so the trimmed text can shrink down to the
            ' empty string.
            For i = 0 To mTitle.Length
                tempMovieTitle = mTitle.Substring(0, mTitle.Length - i)
                Dim Rect = MovieRectangle(tempMovieTitle)
                If Rect.Width <= dWid Then
                    x = mTitle.Length - i
                    Exit For
                End If
            Next
            ' The start index x equals the prefix length, and the count is what remains after the
            ' prefix, so tmp1 is the whole rest of the title.
            Dim tmp1 As String = mTitle.Substring(x, mTitle.Length - tempMovieTitle.Length)

            Dim xtra As String = ""
            For i = 0 To tmp1.Length
                tmp2 = tmp1.Substring(0, tmp1.Length - i)

                Dim Rect = MovieRectangle(tmp2)
                If Rect.Width <= dWid Then
                    x = tmp1.Length - i
                    Exit For
                Else
                    xtra = "..."
                End If
            Next

            tmp2 = tmp1.Substring(0, x)
            ' When line two was cut short, its length minus 4 goes negative if fewer than four
            ' characters fit. That throws, and the catch below handles it.
            Return tempMovieTitle & ControlChars.NewLine & If(xtra = "", tmp2, tmp2.Substring(0, tmp2.Length - 4) & xtra)
        Catch ex As ArgumentOutOfRangeException
            ' Returns the pieces found so far, without the "..." ending.
            Return tempMovieTitle & ControlChars.NewLine & tmp2
        End Try

    End Function
    Public Property Items() As Collection
        Get
            Return vItems
        End Get
        Set(ByVal Value As Collection)
            vItems = Value
        End Set
    End Property


    ''' <summary>
    ''' Must run before any setting is read, because every key comes from these lists; the
    ''' constructor calls it first.
    ''' </summary>
    Private Sub ArrayBuilder()
        Dim tLabel_color() = [Enum].GetNames(GetType(lblForeColors))
        For Each tmp As String In tLabel_color
            Label_Color.Add(tmp)
        Next
        Dim tLabel_loc() = [Enum].GetNames(GetType(lblLocations))
        For Each tmp As String In tLabel_loc
            Label_Loc.Add(tmp)
        Next
        Dim tLabel_font() = [Enum].GetNames(GetType(lblFonts))
        For Each tmp As String In tLabel_font
            Label_Font.Add(tmp)
        Next
        Dim tLabel_text() = [Enum].GetNames(GetType(lblText))
        For Each tmp As String In tLabel_text
            Label_Text.Add(tmp)
        Next
        Dim tBackGround_color() = [Enum].GetNames(GetType(BackGroundColors))
        For Each tmp As String In tBackGround_color
            BackGroundColor.Add(tmp)
        Next
    End Sub

    ''' <summary>
    ''' ScreenNo 255 means the current MyScreen.Type; any other value reads TabSettings for that
    ''' screen. The key passed to getInfo is the setting name followed by ":=", with "±" as the
    ''' separator.
    ''' </summary>
    Private Function sGet(ByVal Setting As String, Optional ByVal ScreenNo As Byte = 255) As String
        Dim outValue As String = Nothing
        ' Any value other than 255 is caught by the ElseIf, since a Byte can be at most 255.
        If ScreenNo = 255 Then
            Dim dSettingsStr As String = My.Settings("TabSettings" & MyScreen.Type)
            outValue = getInfo(dSettingsStr, Setting & ":=", "±")
        ElseIf ScreenNo < 255 Then
            Dim sit As String = My.Settings("TabSettings" & ScreenNo)
            outValue = (getInfo(sit, Setting & ":=", "±"))
        End If

        Return outValue
    End Function
    Private vMovieTitle As String
    Private Property MovieTitle() As String
        Get
            Return vMovieTitle
        End Get
        Set(ByVal Value As String)
            vMovieTitle = Value
        End Set
    End Property
    ''' <summary>
    ''' Used as the text to measure when MovieRectangle is called without an argument.
    ''' </summary>
    Public ReadOnly Property MovieText() As String
        Get
            Return sGet(Label_Text.Item(lblText.txtMovieText))
        End Get
    End Property
    Public ReadOnly Property PlayText() As String
        Get
            Return sGet(Label_Text.Item(lblText.txtPlayText))
        End Get
    End Property
    ''' <summary>
    ''' The default property, so an instance indexed by screen number gives that screen's custom
    ''' text; 255 means the current MyScreen.Type.
    ''' </summary>
    Default Public ReadOnly Property ExtraInfoText(ByVal ScreenNo As Byte) As String
        Get
            Dim tmpStr = sGet(Label_Text.Item(lblText.txtExtraInfoText), ScreenNo)
            ' Or evaluates both sides, but VB string comparison treats Nothing as "", so a missing
            ' value also falls back to the product name.
            If IsNothing(tmpStr) Or tmpStr = "" Then Return My.Application.Info.ProductName
            Return tmpStr
        End Get
    End Property

#Region "Fonts"
    Private ReadOnly Property PlayFont() As Font
        Get
            ' The size and style strings convert implicitly, so both must be numeric. For example,
            ' "12" gives 12, and a style of "1" gives FontStyle.Bold.
            Dim Fnt As String = sGet(Label_Font.Item(lblFonts.txtPlayFnt))
            Dim FntSz As Integer = sGet(Label_Font.Item(lblFonts.txtPlayFntSz))
            Dim FntStyle As FontStyle = sGet(Label_Font.Item(lblFonts.txtPlayFntStyle))
            Return GetFullSizeFont(New Font(Fnt, FntSz, FntStyle))
        End Get
    End Property

    Private ReadOnly Property MovieFont() As Font
        Get
            Dim Fnt As String = sGet(Label_Font.Item(lblFonts.txtMovieFnt))
            Dim FntSz As Integer = sGet(Label_Font.Item(lblFonts.txtMovieFntSz))
            Dim FntStyle As FontStyle = sGet(Label_Font.Item(lblFonts.txtMovieFntStyle))
            Return GetFullSizeFont(New Font(Fnt, FntSz, FntStyle))
        End Get
    End Property
    Private ReadOnly Property ExtraInfoFont() As Font
        Get
            Dim Fnt As String = sGet(Label_Font.Item(lblFonts.txtExtraInfoFnt))
            Dim FntSz As Integer = sGet(Label_Font.Item(lblFonts.txtExtraInfoFntSz))
            Dim FntStyle As FontStyle = sGet(Label_Font.Item(lblFonts.txtExtraInfoFntStyle))
            Return GetFullSizeFont(New Font(Fnt, FntSz, FntStyle))
        End Get
    End Property
#End Region

    Public ReadOnly Property MyBackGroundColor(Optional ByVal ScreenNo As Byte = 255) As Color
        Get
            ' The setting holds a signed ARGB integer; for example, -16777216 gives opaque black.
            Return Color.FromArgb(sGet(BackGroundColor.Item(BackGroundColors.BackGroundColor), ScreenNo))
        End Get
    End Property

    Public ReadOnly Property PlayForeColor() As Color
        Get
            Return Color.FromArgb(sGet(Label_Color.Item(lblForeColors.txtPlayColor)))
        End Get
    End Property
    Public ReadOnly Property MovieForeColor() As Color
        Get
            Return Color.FromArgb(sGet(Label_Color.Item(lblForeColors.txtMovieColor)))
        End Get
    End Property
    Public ReadOnly Property ExtraInfoForeColor() As Color
        Get
            Return Color.FromArgb(sGet(Label_Color.Item(lblForeColors.txtExtraInfoColor)))
        End Get
    End Property

    ''' <summary>
    ''' Drops the alpha channel. For example, a stored -65536 gives "255,0,0".
    ''' </summary>
    Private ReadOnly Property PlayRGB() As String
        Get
            Dim tColor As Integer = sGet(Label_Color.Item(lblForeColors.txtPlayColor))
            Dim clr As Color = Color.FromArgb(tColor)
            Dim r As Integer = clr.R
            Dim g As Integer = clr.G
            Dim b As Integer = clr.B

            Return r & "," & g & "," & b
        End Get
    End Property
    Private ReadOnly Property MovieRGB() As String
        Get
            Dim tColor As Integer = sGet(Label_Color.Item(lblForeColors.txtMovieColor))
            Dim clr As Color = Color.FromArgb(tColor)
            Dim r As Integer = clr.R
            Dim g As Integer = clr.G
            Dim b As Integer = clr.B

            Return r & "," & g & "," & b
        End Get
    End Property
    Private ReadOnly Property ExtraInfoRGB() As String
        Get
            Dim tColor As Integer = sGet(Label_Color.Item(lblForeColors.txtExtraInfoColor))
            Dim clr As Color = Color.FromArgb(tColor)
            Dim r As Integer = clr.R
            Dim g As Integer = clr.G
            Dim b As Integer = clr.B

            Return r & "," & g & "," & b
        End Get
    End Property

#Region "Locations"
    Private ReadOnly Property PlayLocation() As Point
        Get
            ' Each axis is resolved on its own against the label's measured size, so the settings
            ' are read and the text measured again on each call.
            Dim tX As Integer = strToPoint(sGet(Label_Loc.Item(lblLocations.txtPlayLocX)), PlayRectangle)
            Dim tY As Integer = strToPoint(sGet(Label_Loc.Item(lblLocations.txtPlayLocY)), PlayRectangle)
            Dim pLoc As New Point(tX, tY)
            Return pLoc
        End Get
    End Property
    Private ReadOnly Property MovieLocation() As Point
        Get
            ' Measures the wrapped MovieTitle, so alignment uses the two-line size.
            Dim tX As Integer = strToPoint(sGet(Label_Loc.Item(lblLocations.txtMovieLocX)), MovieRectangle(MovieTitle))
            Dim tY As Integer = strToPoint(sGet(Label_Loc.Item(lblLocations.txtMovieLocY)), MovieRectangle(MovieTitle))
            Dim mLoc As New Point(tX, tY)
            Return mLoc
        End Get
    End Property
    Private ReadOnly Property ExtraInfoLocation() As Point
        Get
            Dim tX As Integer = strToPoint(sGet(Label_Loc.Item(lblLocations.txtExtraInfoLocX)), ExtraInfoRectangle)
            Dim tY As Integer = strToPoint(sGet(Label_Loc.Item(lblLocations.txtExtraInfoLocY)), ExtraInfoRectangle)
            Dim xLoc As New Point(tX, tY)
            Return xLoc
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The rectangle sits at (0,0); only its size matters, as strToPoint uses it to align the
    ''' label.
    ''' </summary>
    Private ReadOnly Property PlayRectangle() As Rectangle
        Get
            Dim Str As String = PlayText()
            Dim f As Font = PlayFont()

            Dim s As Size = TextRenderer.MeasureText(Str, f, New Size(0, 0))
            Dim p As New Point(0, 0)
            Dim Rect As New Rectangle(p, s)

            Return Rect
        End Get
    End Property
    ''' <summary>
    ''' The optional text lets getLines measure candidate substrings with the movie font. Nothing
    ''' falls back to the MovieText setting.
    ''' </summary>
    Private ReadOnly Property MovieRectangle(Optional ByVal iMovietext As String = Nothing) As Rectangle
        Get
            If IsNothing(iMovietext) Then iMovietext = MovieText()
            Dim Str As String = iMovietext
            Dim f As Font = MovieFont()
            Dim s As Size = TextRenderer.MeasureText(Str, f, New Size(0, 0))
            Dim p As New Point(0, 0)
            Dim Rect As New Rectangle(p, s)

            Return Rect
        End Get
    End Property
    Private ReadOnly Property ExtraInfoRectangle() As Rectangle
        Get
            Dim Str As String = ExtraInfoText(255)
            Dim f As Font = ExtraInfoFont()
            Dim s As Size = TextRenderer.MeasureText(Str, f)
            Dim p As New Point(0, 0)
            Dim Rect As New Rectangle(p, s)

            Return Rect
        End Get
    End Property

    ''' <summary>
    ''' Numeric settings are scaled by Data.ImageScaleHolder.ImageScale; for example, "100" at a
    ''' scale of 0.5 gives 50. Alignment words pass the label rectangle and the TV-safe rectangle to
    ''' the matching Get helper. Any other text falls through the Select, and the function returns
    ''' its default, 0.
    ''' </summary>
    Private Function strToPoint(ByVal str As String, ByVal Rect As Rectangle) As Integer
        Dim Rectangles() As Rectangle = {Rect, ActiveTvSafeRectF()}
        If IsNumeric(str) Then
            Return str * Data.ImageScaleHolder.ImageScale
        Else
            Select Case str
                Case "Center"
                    Return GetCenter(Rectangles)
                Case "Left"
                    Return GetLeft(Rectangles)
                Case "Right"
                    Return GetRight(Rectangles)
                Case "Top"
                    Return GetTop(Rectangles)
                Case "Middle"
                    Return GetMiddle(Rectangles)
                Case "Bottom"
                    Return GetBottom(Rectangles)
            End Select
        End If
    End Function

    ''' <summary>
    ''' The backing store for Items, keyed by label name.
    ''' </summary>
    Private vItems As New Collection
End Class

''' <summary>
''' Holds one label's name, text, location, font, size and "r,g,b" colour string, set only through
''' the constructor.
''' </summary>
Friend Class MyLabel
    Private vName As String
    Private vText As String
    Private vLocation As Point
    Private vFont As Font
    Private vRectangle As Rectangle
    Private vRGB As String

    Public Sub New(ByVal iName As String, ByVal iText As String, ByVal iLocation As Point, ByVal iFont As Font, ByVal iRectangle As Rectangle, ByVal iRGB As String)
        vName = iName
        vText = iText
        vLocation = iLocation
        vFont = iFont
        vRectangle = iRectangle
        vRGB = iRGB
    End Sub
    ReadOnly Property Name() As String
        Get
            Return vName
        End Get
    End Property
    ReadOnly Property Text() As String
        Get
            Return vText
        End Get
    End Property
    ReadOnly Property Location() As Point
        Get
            Return vLocation
        End Get
    End Property

    ReadOnly Property Font() As Font
        Get
            Return vFont
        End Get
    End Property
    ReadOnly Property Rectangle() As Rectangle
        Get
            Return vRectangle
        End Get
    End Property
    ReadOnly Property RGB() As String
        Get
            Return vRGB
        End Get
    End Property
End Class
End Namespace
