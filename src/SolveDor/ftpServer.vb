Imports System.Net

Namespace Encode_It
''' <summary>
''' A file on an FTP server, and the account that may write it.
''' </summary>
Public Class ftpServer
    Private iAddress As String
    Private iFileName As String
    Private iUser As String
    Private iPassword As String

    ''' <summary>
    ''' Address is the folder URL (ftp://host/folder), FileName the file in it.
    ''' </summary>
    Public Sub New(ByVal Address As String, ByVal FileName As String, ByVal User As String, ByVal Password As String)
        iAddress = Address
        iFileName = FileName
        iUser = User
        iPassword = Password
    End Sub

    ''' <summary>
    ''' Sends Data to the file with an FTP method: "APPE" appends, "STOR" replaces. Server and
    ''' network errors come back as a WebException.
    ''' </summary>
    Public Sub Upload(ByVal Data() As Byte, ByVal Method As String)
        Dim req As FtpWebRequest = CType(WebRequest.Create(iAddress.TrimEnd("/"c) & "/" & iFileName), FtpWebRequest)
        req.Method = Method
        req.Credentials = New NetworkCredential(iUser, iPassword)
        req.UseBinary = True
        req.KeepAlive = False
        req.ContentLength = Data.Length

        Using s As IO.Stream = req.GetRequestStream
            s.Write(Data, 0, Data.Length)
        End Using
        ' The transfer is complete only once the server's reply is read.
        req.GetResponse.Close()
    End Sub

End Class
End Namespace
