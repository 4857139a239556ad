' Builds an in-memory bitmap of one solid colour for a DVD menu background. Its size comes from a
' screen type or a given size, divided by the scale. The Graphics is kept open so later drawing
' lands on the same image. Draw picks the frame size and safe-area corners, rebuilds the bitmap,
' and can call DrawTextOnBackGround, which repaints the safe-area frame and every TextRectangle in
' tRectCollection. SetImage shows the result and SaveToDisk writes it as a quality-100 JPEG to the
' file name given at construction. Dispose releases the bitmap, Graphics and encoder parameters.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO

Namespace Encode_It
Class BackGroundMaker
    Private bgSize As Size
    Private ScaledBgSize As Size
    Private bgColor As Color
    ''' <summary>
    ''' Divisor, not a multiplier: a scale of 2 halves every dimension. It stays 1.0 unless a
    ''' constructor or ImageScale sets it.
    ''' </summary>
    Private scaleDn As Single = 1.0
    Private fName As String
    Private MyFont As Font
    Private foreColor As Color
    ''' <summary>
    ''' Keyed VB Collection of TextRectangle objects: getTextRectangle looks entries up by key, and
    ''' DrawTextOnBackGround paints all of them.
    ''' </summary>
    Private textRectangles As Collection = New Collection
    ''' <summary>
    ''' Safe-area rectangle in scaled bitmap coordinates, set by Draw and used for the preview
    ''' frame.
    ''' </summary>
    Private drawnRectS As Rectangle
    ''' <summary>
    ''' The same safe area in full 720-wide frame coordinates, set by Draw.
    ''' </summary>
    Private drawnRectF As Rectangle

    Enum ScreenType As Byte
        NTSC43
        NTSC169
        PAL43
        PAL169
        ''' <summary>
        ''' None has no case in Draw, which throws ArgumentException for it.
        ''' </summary>
        None = 255
    End Enum


    ''' <summary>
    ''' Kept open across calls so DrawTextOnBackGround draws onto the current bmp; Draw disposes
    ''' both before replacing them.
    ''' </summary>
    Private g As Graphics
    Private bmp As Bitmap
    Private codec As ImageCodecInfo = Nothing
    Private params As EncoderParameters

    Public Sub New(ByVal fileName As String, _
   ByVal BackGroundSize As System.Drawing.Size, _
   ByVal bgColor As Color, _
   ByVal Scale As Single)

        fName = fileName
        bgSize = BackGroundSize
        Me.bgColor = bgColor

        scaleDn = Scale

        DrawBackGround()
    End Sub

    Public Sub New(ByVal iBackGroundSize As System.Drawing.Size, _
ByVal iBackGroundColor As Color, _
  ByVal iScale As Single)


        bgSize = iBackGroundSize
        bgColor = iBackGroundColor
        scaleDn = iScale

        DrawBackGround()
    End Sub

    ''' <summary>
    ''' Unlike the other constructors this one makes no bitmap, so Draw must run before any drawing,
    ''' SetImage or SaveToDisk.
    ''' </summary>
    Public Sub New(ByVal fileName As String, _
 ByVal iBackGroundColor As Color)

        fName = fileName
        bgColor = iBackGroundColor
    End Sub

    Public ReadOnly Property tvSafeRectS() As Rectangle
        Get
            Return drawnRectS
        End Get
    End Property

    Public ReadOnly Property tvSafeRectF() As Rectangle
        Get
            Return drawnRectF
        End Get
    End Property

    Public ReadOnly Property ImageSize() As Size
        Get
            Return ScaledBgSize
        End Get
    End Property

    Public Property Font() As Font
        Get
            Return MyFont

        End Get
        Set(ByVal value As Font)
            MyFont = value
        End Set
    End Property

    Public Property BackGroundColor() As Color
        Get
            Return bgColor

        End Get
        Set(ByVal value As Color)
            bgColor = value
        End Set
    End Property

    Public Property TextColor() As Color
        Get
            Return foreColor

        End Get
        Set(ByVal value As Color)
            foreColor = value
        End Set
    End Property

    Public Property ImageScale() As Single
        Get
            Return scaleDn
        End Get
        Set(ByVal value As Single)
            ' Only the next Draw uses the new scale; the current bitmap keeps its size.
            scaleDn = value

        End Set


    End Property

    Public ReadOnly Property tRectCollection() As Collection
        Get
            Return textRectangles
        End Get

    End Property


    Private Sub DrawBackGround()

        ' The size is divided by the scale and rounded with CInt, e.g. 720x480 at scale 2 gives
        ' 360x240. ScaledBgSize then records the bitmap's actual size.
        Dim ht As Integer = CInt(bgSize.Height / scaleDn)
        Dim wt As Integer = CInt(bgSize.Width / scaleDn)
        Dim r As New Rectangle(0, 0, wt, ht)
        Dim b As New SolidBrush(bgColor)

        bmp = New Bitmap(wt, ht)
        ScaledBgSize = bmp.Size

        ' The Graphics is left open because the drawing methods reuse it; only the brush is
        ' released here.
        g = Graphics.FromImage(bmp)
        g.FillRectangle(b, r)
        b.Dispose()


    End Sub


    ''' <summary>
    ''' Returns Nothing for a null name; otherwise the Collection lookup is by key, which raises an
    ''' ArgumentException for a key that is not present.
    ''' </summary>
    Public Function getTextRectangle(ByVal Name As String) As TextRectangle

        If IsNothing(Name) Then Return Nothing
        Return textRectangles.Item(Name)

    End Function

    ''' <summary>
    ''' Top-left and bottom-right corners of each TV-safe area in full frame pixels; ScaledPt
    ''' divides them by the scale for the bitmap.
    ''' </summary>
    Private fNTSC43() As Point = New Point() {New Point(68, 45), New Point(651, 432)}
    Private fNTSC169() As Point = New Point() {New Point(116, 24), New Point(603, 455)}

    Private fPAL43() As Point = New Point() {New Point(68, 54), New Point(651, 519)}
    Private fPAL169() As Point = New Point() {New Point(116, 24), New Point(603, 545)}

    ''' <summary>
    ''' Divides both corners by scaleDn with CInt, which rounds .5 to even. NTSC 4:3 at scale 2
    ''' gives (34,22)-(326,216), so drawnRectS is 292x194 against the 583x387 drawnRectF.
    ''' </summary>
    Private Function ScaledPt(ByVal PT() As Point) As Point()

        Try
            Dim XL As Integer = CInt(PT(0).X / scaleDn)
            Dim YT As Integer = CInt(PT(0).Y / scaleDn)
            Dim XR As Integer = CInt(PT(1).X / scaleDn)
            Dim YB As Integer = CInt(PT(1).Y / scaleDn)

            Return New Point() {New Point(XL, YT), New Point(XR, YB)}

        Catch ex As DivideByZeroException

            Return PT

        End Try

    End Function

    ''' <summary>
    ''' Makes a new bitmap for the screen type (720x480 NTSC, 720x576 PAL, divided by the scale) and
    ''' sets both TV-safe rectangles. With DrawText the safe-area frame and the text rectangles are
    ''' drawn on it (the editor preview); without, it stays a plain background, as saved for the
    ''' menu, whose labels go into the project file instead.
    ''' </summary>
    Public Sub Draw(ByVal sType As ScreenType, ByVal DrawText As Boolean)

        Dim corners() As Point
        Select Case sType
            Case ScreenType.NTSC43
                bgSize = New Size(720, 480) : corners = fNTSC43
            Case ScreenType.NTSC169
                bgSize = New Size(720, 480) : corners = fNTSC169
            Case ScreenType.PAL43
                bgSize = New Size(720, 576) : corners = fPAL43
            Case ScreenType.PAL169
                bgSize = New Size(720, 576) : corners = fPAL169
            Case Else
                Throw New ArgumentException("No screen type to draw")
        End Select

        ' F is full size (label positions in the saved menu), S fits the scaled bitmap.
        drawnRectF = New Rectangle(corners(0), New Size(corners(1).X - corners(0).X, corners(1).Y - corners(0).Y))
        Dim sc() As Point = ScaledPt(corners)
        drawnRectS = New Rectangle(sc(0), New Size(sc(1).X - sc(0).X, sc(1).Y - sc(0).Y))

        ' The old bitmap is released before the new one is made.
        If Not IsNothing(g) Then g.Dispose()
        If Not IsNothing(bmp) Then bmp.Dispose()
        DrawBackGround()

        If DrawText Then DrawTextOnBackGround()

    End Sub

    Public Sub DrawTextOnBackGround(Optional ByVal SelectedRect As TextRectangle = Nothing)

        ' Clear wipes the whole bitmap first, so each call redraws from scratch. g must already
        ' exist, from a drawing constructor or from Draw.
        g.Clear(BackGroundColor)

        Dim c As Color = Color.Empty

        Dim p As New Pen(Color.Yellow)
        p.DashStyle = DashStyle.Dash

        ' The dashed yellow frame marks the safe area in scaled coordinates.
        g.DrawRectangle(p, drawnRectS)
        p.Dispose()

        If Not IsNothing(SelectedRect) Then

            ' Every rectangle except the selected one is painted first in its normal colours. The
            ' selected one is painted last in its highlight colours, so it shows on top where
            ' rectangles overlap.
            For Each vRect As TextRectangle In tRectCollection
                If Not (vRect.Equals(SelectedRect)) Then
                    Using vBrush As New SolidBrush(vRect.BackColor)
                        g.FillRectangle(vBrush, vRect.Rectangle)
                    End Using
                    TextRenderer.DrawText(g, vRect.Text, vRect.Font, vRect.Rectangle, vRect.ForeColor, vRect.FormatFlags)
                    Using vPen As New Pen(vRect.ForeColor)
                        g.DrawRectangle(vPen, vRect.Rectangle)
                    End Using
                End If
            Next

            Using sBrush As New SolidBrush(SelectedRect.HighLightBackColor)
                g.FillRectangle(sBrush, SelectedRect.Rectangle)
            End Using
            TextRenderer.DrawText(g, SelectedRect.Text, SelectedRect.Font, SelectedRect.Rectangle, SelectedRect.HighLightForeColor, SelectedRect.FormatFlags)
            Using sPen As New Pen(SelectedRect.HighLightBorderColor)
                g.DrawRectangle(sPen, SelectedRect.Rectangle)
            End Using

        ElseIf IsNothing(SelectedRect) Then

            ' With no selection, each rectangle gets its fill, its text and a border in its text
            ' colour, in collection order.
            For Each vRect As TextRectangle In tRectCollection

                Using vBrush As New SolidBrush(vRect.BackColor)
                    g.FillRectangle(vBrush, vRect.Rectangle)
                End Using
                TextRenderer.DrawText(g, vRect.Text, vRect.Font, vRect.Rectangle, vRect.ForeColor, vRect.FormatFlags)
                Using vPen As New Pen(vRect.ForeColor)
                    g.DrawRectangle(vPen, vRect.Rectangle)
                End Using

            Next

        End If

    End Sub

    Public Sub SetImage(ByVal pb As PictureBox)

        ' The bitmap is copied through a BMP stream so the PictureBox holds its own image,
        ' unaffected when Draw later disposes bmp. The stream stays open because Image.FromStream
        ' needs it for the image's lifetime; 150000 is only the starting capacity.
        Dim strm As New MemoryStream(150000)
        bmp.Save(strm, Imaging.ImageFormat.Bmp)
        Dim oldImage As Image = pb.Image
        pb.Image = Image.FromStream(strm)
        ' The old image is disposed only after the new one is assigned, so the PictureBox never
        ' refers to a disposed image.
        If Not IsNothing(oldImage) Then oldImage.Dispose()

    End Sub

    Public Sub SaveToDisk()
        params = New EncoderParameters(1)
        params.Param(0) = New EncoderParameter(Encoder.Quality, CLng(100))


        ' Scans the codec list for the image/jpeg MIME type; if several matched, the last one
        ' would be kept.
        For Each c As ImageCodecInfo In ImageCodecInfo.GetImageDecoders
            If c.MimeType = "image/jpeg" Then
                codec = c
            End If
        Next

        If IsNothing(codec) Then
            Throw New Exception("Codec not found for image/jpeg")
        End If

        ' Writes to fName, so this needs one of the constructors that take a file name.
        bmp.Save(fName, codec, params)

    End Sub


    ''' <summary>
    ''' Each member is checked for Nothing, so this can run even if no bitmap was made or SaveToDisk
    ''' never ran.
    ''' </summary>
    Public Sub Dispose()

        If Not IsNothing(bmp) Then bmp.Dispose()
        If Not IsNothing(params) Then params.Dispose()
        If Not IsNothing(g) Then g.Dispose()
    End Sub

End Class

End Namespace
