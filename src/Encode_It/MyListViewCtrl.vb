' Makes a ListView that always asks Windows for a vertical scroll bar by adding WS_VSCROLL to its
' window style, and leaves painting to the base class.
Imports System.ComponentModel

Namespace Encode_It
Public Class MyListViewCtrl : Inherits ListView

    Public Const WS_VSCROLL As Int32 = &H200000
    Public Const WS_HSCROLL As Int32 = &H100000

    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        MyBase.OnPaint(pe)

    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp = MyBase.CreateParams
            cp.Style = cp.Style Or WS_VSCROLL
            Return cp
        End Get
    End Property


End Class
End Namespace
