Imports System.Net
Imports System.Xml

Namespace Encode_It.Data
''' <summary>
''' Reads a data document (see DataItem) from an address: http(s), ftp or a local path.
''' </summary>
Public Class DataReader
    Private xDoc As New XmlDocument

    ''' <summary>
    ''' The document is read here. A WebException tells that the address could not be read, an
    ''' XmlException that it held no such document.
    ''' </summary>
    Public Sub New(ByVal Address As String)
        Using wc As New WebClient
            Using s As IO.Stream = wc.OpenRead(Address)
                xDoc.Load(s)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The first item with this id. A missing item gives an empty value.
    ''' </summary>
    Public Function GetDataItem(ByVal ID As DataItem.ItemIDs) As DataItem
        Dim node As XmlNode = xDoc.SelectSingleNode(String.Format("/{0}/{1}[@{2}='{3}']", DataItem.RootName, DataItem.ItemName, DataItem.IdName, ID.ToString))
        If node Is Nothing Then Return New DataItem(ID.ToString, "")
        Return New DataItem(ID.ToString, node.InnerText.Trim)
    End Function

End Class
End Namespace
