' Resolves a web link into a download description: the constructor requests the URL and fills the
' name, location and size fields, and the read-only properties hand them out afterwards. For
' YouTube links it first reads the watch page and pulls a token and the page title out of the
' HTML. It then requests a second URL built from that token. Plain video links need one request.
' Both branches then pass through SetProperties, so its values are the ones the properties return.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Encode_It
Friend Class DownloadInfo

    Private iAbsoluteUri As String
    Private iDisplayName As String
    Private iProcessPath As String
    Private iFileSize As Long

    Public Sub New(ByVal UrlAddress As String, ByVal thisLink As LinkType)
        Dim response As HttpWebResponse = Nothing
        Dim request As HttpWebRequest = Nothing
        Select Case thisLink
            Case LinkType.YouTube
                request = CType(WebRequest.Create(UrlAddress), HttpWebRequest)
                response = CType(request.GetResponse, HttpWebResponse)
                Dim sr As New StreamReader(response.GetResponseStream, Encoding.UTF8)
                Dim strContent As String = sr.ReadToEnd
                sr.Close()
                response.Close()
                Dim getToken As String = Regex.Match(strContent, "\b(?<=watch_fullscreen).*\b(?<=title)").ToString
                getToken.Replace("?video_id=", "")
                Dim conString As String = "http://www.youtube.com/get_video?" & (getToken.Replace("?video_id=", "video_id="))
                response = CType(WebRequest.Create(conString).GetResponse, HttpWebResponse)
                ' The backreference \1 makes the match stop at the closing title tag; lowercasing
                ' happens before the prefix is removed, so "YouTube - My Clip" becomes "my clip".
                iDisplayName = (Regex.Match(strContent, "(?<=<(title)>).*(?=<\/\1>)").ToString).ToLower.Replace("youtube - ", "")
                iProcessPath = response.ResponseUri.AbsoluteUri
            Case LinkType.Video
                request = CType(WebRequest.Create(UrlAddress), HttpWebRequest)
                response = CType(request.GetResponse, HttpWebResponse)
                ' Uses the final URI after any redirects, so a response URI ending in
                ' "/clips/a.flv" yields "a.flv".
                iDisplayName = Path.GetFileName(response.ResponseUri.AbsoluteUri)
        End Select

        ' A link type matching neither case leaves response as Nothing, so every field keeps its
        ' default value.
        If response IsNot Nothing Then
            ' SetProperties replaces all four fields, so the ProcessPath set in the YouTube branch
            ' is replaced here by the request's absolute path.
            SetProperties(iDisplayName, response.ResponseUri.AbsoluteUri, request.Address.AbsolutePath, response.ContentLength)
            response.Close()
        End If

    End Sub

    Private Sub SetProperties(ByVal pDisplayName As String, ByVal pAbsoluteUri As String, ByVal pProcessPath As String, ByVal pFileSize As Long)
        iDisplayName = pDisplayName
        iAbsoluteUri = pAbsoluteUri
        iProcessPath = pProcessPath
        iFileSize = pFileSize
    End Sub

    Public ReadOnly Property DisplayName() As String
        Get
            Return ReplaceInvalidChars(iDisplayName)
        End Get
    End Property
    ''' <summary>
    ''' Returns the full response URI, not a path.
    ''' </summary>
    Public ReadOnly Property AbsolutePath() As String
        Get
            Return iAbsoluteUri
        End Get
    End Property
    Public ReadOnly Property ProcessPath() As String
        Get
            Return iProcessPath
        End Get
    End Property
    ''' <summary>
    ''' ContentLength of the last response read; -1 when the server sent no length.
    ''' </summary>
    Public ReadOnly Property FileSize() As Long
        Get
            Return iFileSize
        End Get
    End Property
End Class
End Namespace
