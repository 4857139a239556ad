' Builds a solid-colour bitmap scaled down from a full-size background, repaints it with a
' collection of text rectangles, and then shows it in a PictureBox or saves it as a JPEG. The
' size-and-scale constructors create the bitmap and a Graphics object that stays open for the
' object's whole life. DrawTextOnBackGround, SetImage and SaveToDisk all work on that one bitmap.
' Callers add TextRectangle items to tRectCollection, redraw, then display or save. Dispose
' releases the bitmap, the graphics and the encoder parameters.
Imports System.Drawing.Imaging

Namespace Encode_It
Class BackGroundMaker
#Region "Variables "

    Enum ScreenType As Byte
        NTSC43
        NTSC169
        PAL43
        PAL169
        None = 255
    End Enum

    Private bgSize, ScaledBgSize As Size
    Private bgColor As Color
    ''' <summary>
    ''' Divisor applied to the full-size background; 1 means no scaling.
    ''' </summary>
    Private scaleDn As Single = 1
    Private fName As String

    Private MyFont As Font
    Private foreColor As Color
    ''' <summary>
    ''' Keyed collection read by DrawTextOnBackGround and getTextRectangle; every item must be a
    ''' TextRectangle, or the For Each casts fail.
    ''' </summary>
    Private TextRectangles0 As New Collection

    Private fNTSC43() As Point = New Point() {New Point(68, 45), New Point(651, 432)}
    Private fNTSC169() As Point = New Point() {New Point(116, 24), New Point(603, 455)}
    Private fPAL43() As Point = New Point() {New Point(68, 54), New Point(651, 519)}
    Private fPAL169() As Point = New Point() {New Point(116, 24), New Point(603, 545)}

    Private drawnRectS As Rectangle
    Private drawnRectF As Rectangle

    ''' <summary>
    ''' Created once in DrawBackGround and reused by every redraw until Dispose.
    ''' </summary>
    Private g As Graphics
    Private bmp As Bitmap

    Private codec As ImageCodecInfo = Nothing
    Private params As EncoderParameters
#End Region

#Region "Properties: Constructor "
    ''' <summary>
    ''' Equals the whole scaled bitmap area set in DrawBackGround, not an inset of it.
    ''' </summary>
    ReadOnly Property tvSafeRectS() As Rectangle
        Get
            Return drawnRectS
        End Get
    End Property
    ReadOnly Property tvSafeRectF() As Rectangle
        Get
            Return drawnRectF
        End Get
    End Property

    ReadOnly Property ImageSize() As Size
        Get
            Return ScaledBgSize
        End Get
    End Property

    Property Font() As Font
        Get
            Return MyFont
        End Get
        Set(ByVal Value As Font)
            MyFont = Value
        End Set
    End Property

    Property BackGroundColor() As Color
        Get
            Return bgColor
        End Get
        Set(ByVal Value As Color)
            bgColor = Value
        End Set
    End Property

    Property TextColor() As Color
        Get
            Return foreColor
        End Get
        Set(ByVal Value As Color)
            foreColor = Value
        End Set
    End Property

    ''' <summary>
    ''' A new value does not resize the existing bitmap, because DrawBackGround reads scaleDn only
    ''' when a constructor calls it.
    ''' </summary>
    Property ImageScale() As Single
        Get
            Return scaleDn
        End Get
        Set(ByVal Value As Single)
            scaleDn = Value
        End Set
    End Property
    ReadOnly Property tRectCollection() As Collection
        Get
            Return TextRectangles0
        End Get
    End Property
#End Region


#Region " Constructor(s): -needs backgroundsize, backgroundcolor, and scale"
    Sub New(ByVal fileName As String, ByVal BackGroundSize As Size, ByVal bgColor As Color, ByVal Scale As Single)
        fName = fileName
        bgSize = BackGroundSize
        Me.bgColor = bgColor
        scaleDn = Scale
        DrawBackGround()
    End Sub
    Sub New(ByVal iBackGroundSize As Size, ByVal iBackGroundColor As Color, ByVal iScale As Single)
        bgSize = iBackGroundSize
        bgColor = iBackGroundColor
        scaleDn = iScale
        DrawBackGround()
    End Sub

    Sub New(ByVal fileName As String, ByVal iBackGroundColor As Color)
        'Used for Saving an image from a fullsize drawing
        'SaveToDisk() will save the whole image
        fName = fileName
        bgColor = iBackGroundColor
    End Sub

#End Region

#Region " Main Methods "
    ''' <summary>
    ''' Divides the full size by scaleDn and converts to Integer with VB's round-half-to-even rule.
    ''' For example, 720x480 at scale 2 gives 360x240, and at scale 1.5 gives 480x320.
    ''' </summary>
    Private Sub DrawBackGround()
        '___size is divided by scale factor 
        Dim Height As Integer = (bgSize.Height / scaleDn)
        Dim Width As Integer = (bgSize.Width / scaleDn)

        '___if nothing is passed to the constructor
        '___BackGround is drawn with all black
        Me.drawnRectS = New Rectangle(0, 0, Width, Height)
        Dim colorBrush As New System.Drawing.SolidBrush(Me.bgColor)

        bmp = New Bitmap(Width, Height)

        '___return Scaled BgSize with other funct/subs in constructor
        Me.ScaledBgSize = bmp.Size

        ' g is not disposed here because every later drawing call reuses it.
        g = Graphics.FromImage(bmp)
        g.FillRectangle(colorBrush, Me.drawnRectS)
        colorBrush.Dispose()

    End Sub
    ''' <summary>
    ''' Returns Nothing for a Nothing name; otherwise looks the item up by the key it was added
    ''' under.
    ''' </summary>
    Public Function getTextRectangle(ByVal Name As String) As TextRectangle
        If IsNothing(Name) Then Return Nothing
        Return CType(Me.TextRectangles0(Name), TextRectangle)
    End Function

    ''' <summary>
    ''' Divides both corner points by scaleDn and rounds with CInt, half to even: at scale 2, (10,5)
    ''' and (100,51) become (5,2) and (50,26). If a DivideByZeroException is caught, the input array
    ''' is returned unchanged.
    ''' </summary>
    Private Function ScaledPt(ByVal PT() As Point) As Point()
        Try
            Dim X As Integer = CInt(PT(0).X / scaleDn)
            Dim Y As Integer = CInt(PT(0).Y / scaleDn)
            Dim W As Integer = CInt(PT(1).X / scaleDn)
            Dim H As Integer = CInt(PT(1).Y / scaleDn)
            Dim sPT(1) As Point
            sPT(0) = New Point(X, Y)
            sPT(1) = New Point(W, H)
            Return sPT
        Catch ex As DivideByZeroException
            Return PT
        End Try

    End Function

    ''' <summary>
    ''' Repaints from scratch on each call: clear, a dashed yellow frame round the whole image, then
    ''' each rectangle's fill, text and border in collection order, so later items cover earlier
    ''' ones.
    ''' </summary>
    Sub DrawTextOnBackGround(Optional ByVal SelectedRect As TextRectangle = Nothing)
        'Draw the selected TX/Rect on top
        'Draw all TX/Rect to screen
        Me.g.Clear(Me.BackGroundColor)
        Dim emptyColor As New Color
        emptyColor = Color.Empty
        Dim HildFrColor As New Pen(Color.Yellow)


        HildFrColor.DashStyle = Drawing2D.DashStyle.Dash
        Me.g.DrawRectangle(HildFrColor, drawnRectS)
        HildFrColor.Dispose()

        ' The selected rectangle is skipped in the loop and drawn last with its highlight colours,
        ' so it ends up on top.
        If Not IsNothing(SelectedRect) Then '___Draw All but SelectedRect
            For Each tr As TextRectangle In Me.tRectCollection
                If Not tr.Equals(SelectedRect) Then
                    Using trBrush As New System.Drawing.SolidBrush(tr.BackColor)
                        Me.g.FillRectangle(trBrush, tr.Rectangle)
                    End Using
                    TextRenderer.DrawText(Me.g, tr.Text, tr.Font, tr.Rectangle, tr.ForeColor, tr.FormatFlags)
                    Using trPen As New Pen(tr.ForeColor)
                        Me.g.DrawRectangle(trPen, tr.Rectangle)
                    End Using
                End If
            Next
            '___Draw Selected Rectangle
            Using selBrush As New System.Drawing.SolidBrush(SelectedRect.HighLightBackColor)
                g.FillRectangle(selBrush, SelectedRect.Rectangle)
            End Using
            TextRenderer.DrawText(g, SelectedRect.Text, SelectedRect.Font, SelectedRect.Rectangle, SelectedRect.HighLightForeColor, SelectedRect.FormatFlags)
            Using selPen As New Pen(SelectedRect.HighLightBorderColor)
                g.DrawRectangle(selPen, SelectedRect.Rectangle)
            End Using
        ElseIf IsNothing(SelectedRect) Then '___no selected Rectangle. Just draw them all
            For Each tr As TextRectangle In Me.tRectCollection
                '___Draw All
                Using trBrush As New System.Drawing.SolidBrush(tr.BackColor)
                    Me.g.FillRectangle(trBrush, tr.Rectangle)
                End Using
                TextRenderer.DrawText(Me.g, tr.Text, tr.Font, tr.Rectangle, tr.ForeColor, tr.FormatFlags)
                Using trPen As New Pen(tr.ForeColor)
                    Me.g.DrawRectangle(trPen, tr.Rectangle)
                End Using
            Next
        End If

    End Sub

    ''' <summary>
    ''' Round-trips the bitmap through a BMP MemoryStream so the PictureBox gets its own copy while
    ''' bmp keeps being redrawn. Image.FromStream needs its stream open for the image's lifetime.
    ''' The stream is therefore kept in the image's Tag and disposed only when the next call
    ''' replaces that image.
    ''' </summary>
    Public Sub SetImage(ByVal pb As PictureBox)
        Dim oldImage As Image = pb.Image
        Dim ms As New System.IO.MemoryStream(150000)
        Me.bmp.Save(ms, Imaging.ImageFormat.Bmp)
        pb.Image = Image.FromStream(ms)
        pb.Image.Tag = ms
        ' Only images created by this method carry a MemoryStream tag, so an image set by other
        ' code is not disposed here.
        If Not IsNothing(oldImage) AndAlso TypeOf oldImage.Tag Is System.IO.MemoryStream Then
            Dim oldStream As System.IO.MemoryStream = CType(oldImage.Tag, System.IO.MemoryStream)
            oldImage.Dispose()
            oldStream.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Writes bmp as a quality-100 JPEG to the file name given to the constructor, or throws if no
    ''' listed codec has the image/jpeg MIME type. If several codecs match, the last one is used.
    ''' </summary>
    Public Sub SaveToDisk()
        params = New EncoderParameters(1)
        params.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 100L)

        ' ___find encoder 
        Dim enc As ImageCodecInfo
        For Each enc In ImageCodecInfo.GetImageDecoders()
            If enc.MimeType = "image/jpeg" Then
                Me.codec = enc
            End If
        Next
        If IsNothing(Me.codec) Then
            Throw New Exception("Codec not found for image/jpeg")
        End If
        Me.bmp.Save(fName, Me.codec, Me.params)

    End Sub

    ''' <summary>
    ''' Each member is checked for Nothing, so calling this before SaveToDisk has created params
    ''' does not throw.
    ''' </summary>
    Public Sub Dispose()
        If Not IsNothing(Me.bmp) Then Me.bmp.Dispose()
        If Not IsNothing(Me.params) Then params.Dispose()
        If Not IsNothing(Me.g) Then Me.g.Dispose()
    End Sub


#End Region


End Class
End Namespace
