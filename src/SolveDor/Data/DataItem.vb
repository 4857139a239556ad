Namespace Encode_It.Data
''' <summary>
''' One id/value pair of a data document. DataReader and DataWriter share this format:
''' &lt;Data&gt;&lt;Item id="ProductVersion"&gt;1.0.0.0&lt;/Item&gt;...&lt;/Data&gt;
''' </summary>
Public Class DataItem

    ' Ids of the product's published data, read by the update check.
    Public Enum ItemIDs As Byte
        ProductGUID
        ProductVersion
    End Enum

    ' Fields of the feedback report.
    Public Enum rptItems As Byte
        Ticks
        Version
        OS
        Memory
        Email
        Reason
        Details
    End Enum

    Friend Const RootName As String = "Data"
    Friend Const ItemName As String = "Item"
    Friend Const IdName As String = "id"

    Private iID As String
    Private iValue As String

    Public Sub New(ByVal ID As String, ByVal Value As String)
        iID = ID
        iValue = Value
    End Sub

    Public ReadOnly Property ID() As String
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return iValue
        End Get
    End Property

End Class
End Namespace
