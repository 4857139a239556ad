' Resolves a link into what is needed to download it: a direct address, a display name, a size
' text and, for video links, the original page address. All lookups are network requests made
' inside the constructor, so creating an instance blocks and any request failure reaches the
' caller. The read-only properties only return the stored strings. The link type passed in decides
' which lookup runs.
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.IO
Imports System.Text
Imports System.Net

Namespace Encode_It

    Friend Class DownloadInfo
#Region "Implementation"
        ''' <summary>
        ''' The fields start empty, so a disabled video lookup or an unhandled link type leaves
        ''' every property returning an empty string.
        ''' </summary>
        Private iAbsoluteUri As String = ""
        Private iDisplayName As String = ""
        Private iProcessPath As String = ""
        ''' <summary>
        ''' Holds a playing time for video links but a formatted byte count for remote files.
        ''' </summary>
        Private iFileSize As String = ""
        Public Sub New(ByVal orgUrlAddress As String, ByVal thisLink As Methods.LinkType)
            Select Case thisLink
                Case Methods.LinkType.A_YouTube
                    '   "http://www.youtube.com/watch?v=aR4NVfkcBk4&feature=popular"
                    '   "http://www.youtube.com/v/aR4NVfkcBk4&hl=pt_BR&fs=1"

                    If Methods.uTubeDownloadEnabled = False Then
                        Return
                    End If

                    ' Rewrites the watch form to the embed form, e.g. .../watch?v=ID&feature=x
                    ' becomes .../v/ID&feature=x; the address the response finally comes from is
                    ' where the title and length are parsed.
                    Dim uTubeIdUrl As String = Regex.Replace(orgUrlAddress, "(?<=.*)/watch\?v=(?=.*)", "/v/", RegexOptions.IgnoreCase)
                    '   "http://www.keepvid.com/?url=http://www.youtube.com/watch?v=aR4NVfkcBk4&feature=popular"
                    Dim uriRequest As UriBuilder = New UriBuilder(uTubeIdUrl)
                    Dim thisRequest As HttpWebRequest = WebRequest.Create(uriRequest.Uri)
                    Dim decodedUrl As String
                    Using response As HttpWebResponse = thisRequest.GetResponse
                        decodedUrl = HttpUtility.UrlDecode(response.ResponseUri.AbsoluteUri)
                        ' Takes everything after the first title= up to the end of the decoded
                        ' address.
                        iDisplayName = Regex.Match(decodedUrl, "(?<=title=).*$", RegexOptions.IgnoreCase).Value
                        ' A missing or non-numeric length leaves VideoSize at 0, giving 00:00:00;
                        ' 125 seconds gives 00:02:05.
                        Dim VideoSize As Integer : Integer.TryParse(Regex.Match(decodedUrl, "(?<=length_seconds=)\d*", RegexOptions.IgnoreCase).Value, VideoSize)
                        iFileSize = TimeSpan.FromSeconds(VideoSize).ToString
                        iProcessPath = orgUrlAddress
                        Dim thisPage As String = "http://keepvid.com/?url=" + orgUrlAddress
                        Dim webResponse As HttpWebResponse = CType(WebRequest.Create(thisPage).GetResponse, HttpWebResponse)
                        Try
                            Dim responseText As String = New StreamReader(webResponse.GetResponseStream, Encoding.UTF8).ReadToEnd
                            ' The greedy .* runs to the last = on one line that is directly
                            ' followed by a double quote and whitespace; the quote is not part of
                            ' the value, and no match leaves the address empty.
                            iAbsoluteUri = Regex.Match(responseText, String.Format("http://www\.youtube\.com/get_video\?video_id.*=(?={0}\s)", Chr(34)), RegexOptions.IgnoreCase).Value
                        Finally
                            If webResponse IsNot Nothing Then
                                DirectCast(webResponse, System.IDisposable).Dispose()
                            End If
                        End Try
                    End Using

                Case Methods.LinkType.C_RemoteFile
                    Dim http As HttpWebRequest = WebRequest.Create(orgUrlAddress)
                    Dim response As HttpWebResponse = http.GetResponse
                    Try
                        iAbsoluteUri = response.ResponseUri.AbsoluteUri
                        ' Uses the last segment of the final address after any redirect, so a
                        ' query string stays part of the name.
                        iDisplayName = Path.GetFileName(response.ResponseUri.AbsoluteUri)
                        iFileSize = Methods.fmtByteToKiloBytes(response.ContentLength)
                    Finally
                        If response IsNot Nothing Then
                            DirectCast(response, System.IDisposable).Dispose()
                        End If
                    End Try
            End Select

        End Sub
        Public ReadOnly Property DisplayName() As String
            Get
                ' Invalid characters are replaced on each read; the stored name itself stays
                ' unchanged.
                Return Methods.ReplaceInvalidChars(iDisplayName)
            End Get
        End Property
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
        Public ReadOnly Property FileSize() As String
            Get
                Return iFileSize
            End Get
        End Property
#End Region
    End Class
End Namespace
