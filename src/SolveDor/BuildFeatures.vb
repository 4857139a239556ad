' Holds a shared list of named features, each with an enabled flag and a key. Build replaces the
' whole list, so Features stays Nothing until Build has run, and each later call starts from an
' empty list.
Imports Encode_It.Data

Namespace Encode_It
Public Module BuildFeatures
    Public Features As List(Of Feature)
    Public Sub Build()
        Features = New List(Of Feature)
        Features.Add(New Feature("Video Download", Methods.uTubeDownloadEnabled(), KissData.GetSetting(0).Value))
        Features.Add(New Feature("Screenshots", True, AppInfo.GUID))
    End Sub
End Module

Public Class Feature
    Private iName As String
    Private iEnabled As Boolean
    Private iKey As String

    Public Sub New(ByVal name As String, ByVal Enabled As Boolean, ByVal Key As String)
        iName = name
        iEnabled = Enabled
        iKey = Key
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return iName
        End Get
    End Property

    Public ReadOnly Property Enabled() As Boolean
        Get
            Return iEnabled
        End Get
    End Property

    Public ReadOnly Property Key() As String
        Get
            ' A disabled feature reports an empty key, whatever key it was built with.
            If iEnabled Then
                Return iKey
            Else
                Return ""
            End If
        End Get
    End Property
End Class
End Namespace
