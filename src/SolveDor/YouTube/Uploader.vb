Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports Encode_It.Data

' Upload service protocol (plain HTTP). <base> is My.Settings.sUploadService, e.g.
' "http://localhost:8080/"; a missing trailing "/" is added. Texts are UTF-8.
'
' 1. Sign-in
'      POST <base>signin
'      Content-Type: application/x-www-form-urlencoded; charset=utf-8
'      body:  user=<user name>&password=<password>          (values URL-encoded)
'    200 -> body (text/plain) is the token, one line.
'    401 or 403 -> user or password refused. Any other status is an error.
'
' 2. Upload
'      POST <base>upload?title=<t>&description=<d>&category=<c>&keywords=<k>&filename=<f>
'           (values URL-encoded; category is a name of Uploader.Category, e.g. "Music";
'            filename is the file's name without its folder)
'      Authorization: Bearer <token>
'      Content-Type: application/octet-stream
'      Content-Length: <file size>
'      body:  the raw bytes of the file
'    2xx -> body (text/plain) is the address of the new video, one line.
'    Any other status is an error; the body text, if any, is the message.

Namespace Encode_It.YouTube
''' <summary>
''' Uploads one video file for a user of the local store (KissData.AppUsers) to the upload
''' service. StartUpload blocks the calling thread; the events run on the owner's thread.
''' Event order: OnProgress..., OnRetrieveURl, OnUploadDone (success only), OnCleanup (always).
''' </summary>
Public Class Uploader

    Public Enum Category As Byte
        Film
        Autos
        Music
        Animals
        Sports
        Travel
        Games
        Comedy
        People
        News
        Entertainment
        Education
        Howto
        Nonprofit
        Tech
    End Enum

    ''' <summary>
    ''' Synchronous: StartUpload returns when the upload has ended, and throws UploadException
    ''' when it failed or was canceled.
    ''' </summary>
    Public Enum StartMode As Byte
        Synchronous = 0
    End Enum

    Private Const BufferSize As Integer = 65536
    ' Progress is raised at most this often (ms), and once more at the end.
    Private Const ProgressInterval As Integer = 250

    Private iTitle As String
    Private iDescription As String
    Private iCategory As Category
    Private iKeywords As String
    Private iFilename As String
    Private iUsername As String
    Private iOwner As ISynchronizeInvoke
    Private iCanceled As Boolean = False

    Public Event OnProgress(ByVal sender As Object, ByVal e As YouTubeUploadEventsArgs)
    Public Event OnUploadDone(ByVal sender As Object, ByVal e As YouTubeUploadDoneEventArgs)
    ''' <summary>Raised when the file is sent and the answer with the video address is awaited.</summary>
    Public Event OnRetrieveURl()
    ''' <summary>Raised last, whatever the outcome, so handlers can be detached.</summary>
    Public Event OnCleanup(ByVal sender As Object)

    ''' <param name="categoryName">A name (any case) or number of Category; anything else gives People.</param>
    ''' <param name="username">User name in KissData.AppUsers.</param>
    ''' <param name="owner">The events are invoked on its thread; Nothing raises them on the upload thread.</param>
    Public Sub New(ByVal title As String, ByVal description As String, ByVal categoryName As String, ByVal keywords As String, ByVal filename As String, ByVal username As String, ByVal owner As ISynchronizeInvoke)
        iTitle = title
        iDescription = description
        If Not ([Enum].TryParse(categoryName, True, iCategory) AndAlso [Enum].IsDefined(GetType(Category), iCategory)) Then
            iCategory = Category.People
        End If
        iKeywords = keywords
        iFilename = filename
        iUsername = username
        iOwner = owner
    End Sub

    ''' <summary>
    ''' True when the user is in the local user store and has a password there.
    ''' </summary>
    Public ReadOnly Property IsAuthorized() As Boolean
        Get
            Return StoredPassword() <> ""
        End Get
    End Property

    ''' <summary>
    ''' Stops the upload at the next chunk; StartUpload then throws UploadException.
    ''' </summary>
    Public Sub Cancel()
        iCanceled = True
    End Sub

    Public Sub StartUpload(ByVal mode As StartMode)
        Try
            Upload()
        Catch ex As Exception When iCanceled
            ' Closing an aborted request may throw something else; a cancel is reported as such.
            Throw New UploadException("Upload canceled by user!", ex)
        Catch ex As WebException
            Throw New UploadException(ServiceMessage(ex), ex)
        Finally
            OnOwnerThread(Sub() RaiseEvent OnCleanup(Me))
        End Try
    End Sub

    Private Sub Upload()
        Dim password As String = StoredPassword()
        If password = "" Then Throw New UploadException(String.Format("User '{0}' is not in the user list or has no password.", iUsername))
        Dim token As String = SignIn(password)

        Dim source As New FileInfo(iFilename)
        Dim query As String = String.Format("upload?title={0}&description={1}&category={2}&keywords={3}&filename={4}", _
            Uri.EscapeDataString(iTitle), Uri.EscapeDataString(iDescription), iCategory.ToString, _
            Uri.EscapeDataString(iKeywords), Uri.EscapeDataString(source.Name))
        Dim request As HttpWebRequest = CType(WebRequest.Create(ServiceUri(query)), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "application/octet-stream"
        request.Headers(HttpRequestHeader.Authorization) = "Bearer " & token
        request.ContentLength = source.Length
        ' Streams the file instead of buffering it all in memory first.
        request.AllowWriteStreamBuffering = False

        Dim sent As Long = 0
        Dim buffer(BufferSize - 1) As Byte
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim lastReport As Long = 0
        Using src As FileStream = source.OpenRead, dest As Stream = request.GetRequestStream
            Dim count As Integer
            Do
                count = src.Read(buffer, 0, buffer.Length)
                If count > 0 Then
                    dest.Write(buffer, 0, count)
                    sent += count
                End If

                If count = 0 OrElse sw.ElapsedMilliseconds - lastReport >= ProgressInterval Then
                    lastReport = sw.ElapsedMilliseconds
                    Dim e As New YouTubeUploadEventsArgs(sent, source.Length, sw.Elapsed.TotalSeconds)
                    OnOwnerThread(Sub() RaiseEvent OnProgress(Me, e))
                End If
                If iCanceled Then
                    request.Abort()
                    Throw New UploadException("Upload canceled by user!")
                End If
            Loop Until count = 0
        End Using

        OnOwnerThread(Sub() RaiseEvent OnRetrieveURl())
        Dim videoUrl As String = ReadAnswer(request)
        If videoUrl = "" Then Throw New UploadException("The upload service returned no video address.")
        OnOwnerThread(Sub() RaiseEvent OnUploadDone(Me, New YouTubeUploadDoneEventArgs(videoUrl)))
    End Sub

    ''' <summary>
    ''' Returns the token of a sign-in with the stored user name and password.
    ''' </summary>
    Private Function SignIn(ByVal password As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(ServiceUri("signin")), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded; charset=utf-8"
        Dim body() As Byte = Encoding.UTF8.GetBytes("user=" & Uri.EscapeDataString(iUsername) & "&password=" & Uri.EscapeDataString(password))
        request.ContentLength = body.Length
        Using s As Stream = request.GetRequestStream
            s.Write(body, 0, body.Length)
        End Using

        Dim token As String
        Try
            token = ReadAnswer(request)
        Catch ex As WebException When StatusOf(ex) = HttpStatusCode.Unauthorized OrElse StatusOf(ex) = HttpStatusCode.Forbidden
            Throw New UploadException(String.Format("The upload service refused user '{0}'.", iUsername), ex)
        End Try
        If token = "" Then Throw New UploadException("The upload service returned no sign-in token.")
        Return token
    End Function

#Region "Helpers"
    ''' <summary>
    ''' The user's password from KissData.AppUsers, or "" when the user or the password is missing.
    ''' </summary>
    Private Function StoredPassword() As String
        If String.IsNullOrEmpty(iUsername) Then Return ""
        For Each user As KissData.AppUsers.User In KissData.GetAllUsers
            If user.Username = iUsername Then
                Try
                    Return user.Password
                Catch ex As ArgumentNullException
                    ' No Password element for this user.
                    Return ""
                End Try
            End If
        Next
        Return ""
    End Function

    Private Function ServiceUri(ByVal relative As String) As Uri
        Dim baseAddress As String = My.Settings.sUploadService
        If String.IsNullOrEmpty(baseAddress) Then Throw New UploadException("No upload service address is set.")
        If Not baseAddress.EndsWith("/") Then baseAddress &= "/"
        Return New Uri(New Uri(baseAddress), relative)
    End Function

    ''' <summary>
    ''' Returns the trimmed text of a successful answer; an error status throws WebException.
    ''' </summary>
    Private Shared Function ReadAnswer(ByVal request As WebRequest) As String
        Using response As WebResponse = request.GetResponse, reader As New StreamReader(response.GetResponseStream, Encoding.UTF8)
            Return reader.ReadToEnd.Trim
        End Using
    End Function

    Private Shared Function StatusOf(ByVal ex As WebException) As HttpStatusCode
        Dim response As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
        If response Is Nothing Then Return 0
        Return response.StatusCode
    End Function

    ''' <summary>
    ''' The service's own error text when it sent one, else the exception's message.
    ''' </summary>
    Private Shared Function ServiceMessage(ByVal ex As WebException) As String
        If ex.Response Is Nothing Then Return ex.Message
        Try
            Using reader As New StreamReader(ex.Response.GetResponseStream, Encoding.UTF8)
                Dim text As String = reader.ReadToEnd.Trim
                If text <> "" Then Return text
            End Using
        Catch readError As Exception
            Methods.ErrorLogger(readError, "")
        End Try
        Return ex.Message
    End Function

    Private Sub OnOwnerThread(ByVal work As Action)
        If iOwner IsNot Nothing AndAlso iOwner.InvokeRequired Then
            iOwner.Invoke(work, Nothing)
        Else
            work()
        End If
    End Sub
#End Region

#Region "Event Args and Exception"
    ''' <summary>
    ''' Progress of an upload.
    ''' </summary>
    Public Class YouTubeUploadEventsArgs
        Inherits EventArgs

        Private iSent As Long
        Private iTotal As Long
        Private iSeconds As Double

        Friend Sub New(ByVal sent As Long, ByVal total As Long, ByVal elapsedSeconds As Double)
            iSent = sent
            iTotal = total
            iSeconds = elapsedSeconds
        End Sub

        Public ReadOnly Property TotalBytesSent() As Long
            Get
                Return iSent
            End Get
        End Property

        Public ReadOnly Property TotalBytesToSend() As Long
            Get
                Return iTotal
            End Get
        End Property

        ''' <summary>0 to 100.</summary>
        Public ReadOnly Property PercentDone() As Integer
            Get
                If iTotal <= 0 Then Return 100
                Return CInt(Math.Min(100, iSent * 100 \ iTotal))
            End Get
        End Property

        ''' <summary>Whole seconds left at the average rate so far.</summary>
        Public ReadOnly Property SecsRemaining() As Double
            Get
                If iSent <= 0 OrElse iSent >= iTotal Then Return 0
                Return Math.Round((iTotal - iSent) * iSeconds / iSent)
            End Get
        End Property
    End Class

    Public Class YouTubeUploadDoneEventArgs
        Inherits EventArgs

        Private iVideoUrl As String

        Friend Sub New(ByVal videoUrl As String)
            iVideoUrl = videoUrl
        End Sub

        ''' <summary>Address of the uploaded video, as the service returned it.</summary>
        Public ReadOnly Property VideoUrl() As String
            Get
                Return iVideoUrl
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Thrown by StartUpload when the upload failed or was canceled; Message says why.
    ''' </summary>
    Public Class UploadException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class
#End Region

End Class
End Namespace
