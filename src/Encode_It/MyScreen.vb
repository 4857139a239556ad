' Holds the current screen type and the TV-safe rectangle as shared state. SavedSettings reads
' them to choose a screen's settings and to fit text to it.
Namespace Encode_It
Public Module MyScreen
    Private Stype As BackGroundMaker.ScreenType
    Private tRect As Rectangle

    Public Property [Type]() As Byte
        Get
            Return Stype
        End Get
        Set(ByVal value As Byte)
            Stype = value
        End Set
    End Property
    Public Property ActiveTvSafeRectF() As Rectangle
        Get
            Return tRect
        End Get
        Set(ByVal value As Rectangle)
            tRect = value
        End Set
    End Property
End Module
End Namespace
