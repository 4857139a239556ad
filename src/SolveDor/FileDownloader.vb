Imports System.IO
Imports System.Net

Namespace Encode_It
''' <summary>
''' Downloads one http/ftp link to a local file in chunks. Start blocks the calling thread and
''' raises the events on it, so a handler that throws in OnDownloadDone throws out of Start.
''' </summary>
Friend Class FileDownloader

    Public Enum DownloadDoneEvent As Byte
        DownloadSuccessful = 0
        DownloadCanceled = 1
        DownloadError = 2
    End Enum

    Private Const BufferSize As Integer = 32768
    ' Progress is raised at most this often (ms), and once more at the end.
    Private Const ProgressInterval As Integer = 250

    Private iAddress As String
    Private iSaveAs As String
    Private iCredentials As ICredentials
    Private iCanceled As Boolean = False
    ' Set once the file is opened, so a download that fails earlier leaves an existing file alone.
    Private iFileOpened As Boolean = False

    Public Event OnProgress(ByVal e As DownloadEventsArgs)
    Public Event OnDownloadDone(ByVal sender As Object, ByVal e As DownloadDoneEventArgs)

    ''' <param name="address">http(s) or ftp link.</param>
    ''' <param name="saveAs">Full path of the file to write; an existing file is overwritten.</param>
    ''' <param name="credentials">Log-in for the server, or Nothing for none (or the user:password of an ftp link).</param>
    Public Sub New(ByVal address As String, ByVal saveAs As String, ByVal credentials As ICredentials)
        iAddress = address
        iSaveAs = saveAs
        iCredentials = credentials
    End Sub

    ''' <summary>
    ''' Downloads the file, then raises OnDownloadDone once with success, cancel or the error.
    ''' A canceled or failed download deletes the partial file.
    ''' </summary>
    Public Sub Start()
        Dim result As DownloadDoneEvent
        Dim failure As Exception = Nothing
        Try
            Download()
            result = If(iCanceled, DownloadDoneEvent.DownloadCanceled, DownloadDoneEvent.DownloadSuccessful)
        Catch ex As Exception
            ' Closing an aborted request may throw; that still counts as a cancel.
            If iCanceled Then
                result = DownloadDoneEvent.DownloadCanceled
            Else
                result = DownloadDoneEvent.DownloadError
                failure = ex
            End If
        End Try

        If result <> DownloadDoneEvent.DownloadSuccessful AndAlso iFileOpened Then
            Try
                If File.Exists(iSaveAs) Then File.Delete(iSaveAs)
            Catch ex As IOException
                Methods.ErrorLogger(ex, iSaveAs)
            Catch ex As UnauthorizedAccessException
                Methods.ErrorLogger(ex, iSaveAs)
            End Try
        End If

        ' Outside the Try, so an exception thrown by a handler reaches the caller of Start.
        RaiseEvent OnDownloadDone(Me, New DownloadDoneEventArgs(result, failure))
    End Sub

    ''' <summary>
    ''' Copies the response to the file; sets iCanceled when a progress handler calls AbortDownload.
    ''' </summary>
    Private Sub Download()
        Dim request As WebRequest = WebRequest.Create(iAddress)
        If iCredentials IsNot Nothing Then request.Credentials = iCredentials
        If TypeOf request Is FtpWebRequest Then request.Method = WebRequestMethods.Ftp.DownloadFile

        Using response As WebResponse = request.GetResponse
            ' -1 when the server does not send a length; percent and time left then stay 0.
            Dim totalBytes As Long = response.ContentLength
            Dim received As Long = 0
            Dim buffer(BufferSize - 1) As Byte
            Dim sw As Stopwatch = Stopwatch.StartNew
            Dim lastReport As Long = 0

            Using src As Stream = response.GetResponseStream, dest As New FileStream(iSaveAs, FileMode.Create, FileAccess.Write)
                iFileOpened = True
                Dim count As Integer
                Do
                    count = src.Read(buffer, 0, buffer.Length)
                    If count > 0 Then
                        dest.Write(buffer, 0, count)
                        received += count
                    End If

                    If count = 0 OrElse sw.ElapsedMilliseconds - lastReport >= ProgressInterval Then
                        lastReport = sw.ElapsedMilliseconds
                        Dim e As New DownloadEventsArgs(received, totalBytes, sw.Elapsed.TotalSeconds)
                        RaiseEvent OnProgress(e)
                        If e.Aborted Then
                            iCanceled = True
                            request.Abort()
                            Return
                        End If
                    End If
                Loop Until count = 0
            End Using
        End Using
    End Sub

#Region "Event Args"
    ''' <summary>
    ''' Progress of a download. A handler calls AbortDownload to cancel it.
    ''' </summary>
    Public Class DownloadEventsArgs
        Inherits EventArgs

        Private iReceived As Long
        Private iTotal As Long
        Private iSeconds As Double
        Private iAborted As Boolean = False

        Friend Sub New(ByVal received As Long, ByVal total As Long, ByVal elapsedSeconds As Double)
            iReceived = received
            iTotal = total
            iSeconds = elapsedSeconds
        End Sub

        ''' <summary>Stops the download after this event; it then ends as canceled.</summary>
        Public Sub AbortDownload()
            iAborted = True
        End Sub

        Friend ReadOnly Property Aborted() As Boolean
            Get
                Return iAborted
            End Get
        End Property

        Public ReadOnly Property TotalBytesReceived() As Long
            Get
                Return iReceived
            End Get
        End Property

        ''' <summary>0 to 100; 0 while the length is unknown.</summary>
        Public ReadOnly Property PercentDone() As Integer
            Get
                If iTotal <= 0 Then Return 0
                Return CInt(Math.Min(100, iReceived * 100 \ iTotal))
            End Get
        End Property

        ''' <summary>Average rate so far in KB/s, one decimal.</summary>
        Public ReadOnly Property TransRate() As Double
            Get
                If iSeconds <= 0 Then Return 0
                Return Math.Round(iReceived / 1024 / iSeconds, 1)
            End Get
        End Property

        ''' <summary>Whole seconds left at the average rate; 0 while the length is unknown.</summary>
        Public ReadOnly Property SecsRemaining() As Double
            Get
                If iTotal <= 0 OrElse iReceived <= 0 OrElse iReceived >= iTotal Then Return 0
                Return Math.Round((iTotal - iReceived) * iSeconds / iReceived)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' How a download ended. DownloadError holds the exception of a failed download.
    ''' </summary>
    Public Class DownloadDoneEventArgs
        Inherits EventArgs

        Private iResult As DownloadDoneEvent
        Private iError As Exception

        Friend Sub New(ByVal result As DownloadDoneEvent, ByVal failure As Exception)
            iResult = result
            iError = failure
        End Sub

        Public ReadOnly Property DownloadSuccessful() As Boolean
            Get
                Return iResult = DownloadDoneEvent.DownloadSuccessful
            End Get
        End Property

        Public ReadOnly Property DownloadCanceled() As Boolean
            Get
                Return iResult = DownloadDoneEvent.DownloadCanceled
            End Get
        End Property

        ''' <summary>Nothing unless the download failed.</summary>
        Public ReadOnly Property DownloadError() As Exception
            Get
                Return iError
            End Get
        End Property
    End Class
#End Region

End Class
End Namespace
