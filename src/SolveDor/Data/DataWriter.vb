Imports System.Text
Imports System.Xml

Namespace Encode_It.Data
''' <summary>
''' Collects id/value pairs and sends them as one data document (see DataItem).
''' </summary>
Public Class DataWriter
    Private Items As New List(Of DataItem)

    Public Sub Add(ByVal ID As String, ByVal Value As String)
        Items.Add(New DataItem(ID, Value))
    End Sub

    ''' <summary>
    ''' Uploads the document to the server's file with the given FTP method ("APPE" appends).
    ''' </summary>
    Public Sub SaveTo(ByVal server As ftpServer, ByVal Method As String)
        server.Upload(GetBytes(), Method)
    End Sub

    ''' <summary>
    ''' UTF-8 without a byte order mark or XML declaration, ending in a line break, so that
    ''' documents appended to one file stay one Data element per report.
    ''' </summary>
    Private Function GetBytes() As Byte()
        Dim enc As New UTF8Encoding(False)
        Dim settings As New XmlWriterSettings
        settings.Encoding = enc
        settings.OmitXmlDeclaration = True
        settings.Indent = True

        Using ms As New IO.MemoryStream
            Using w As XmlWriter = XmlWriter.Create(ms, settings)
                w.WriteStartElement(DataItem.RootName)
                For Each itm As DataItem In Items
                    w.WriteStartElement(DataItem.ItemName)
                    w.WriteAttributeString(DataItem.IdName, itm.ID)
                    w.WriteString(itm.Value)
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
            Dim nl As Byte() = enc.GetBytes(vbCrLf)
            ms.Write(nl, 0, nl.Length)
            Return ms.ToArray
        End Using
    End Function

End Class
End Namespace
