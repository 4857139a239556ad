' Runs ffmpeg -i once on a media file during construction and keeps three pieces of its stderr
' banner: the Duration line, the first video stream line and the first audio stream line. Every
' query then re-parses those strings on demand with getInfo and regexes. Several queries depend on
' side effects or earlier results: colorSpace needs vMediaType to set vFormat, Resolution builds
' on colorSpace, the width and height build on Resolution, aSamplingRate needs GetAudioFormat to
' set mType, and aBitRate builds on aChannels. Many parse failures produce placeholders, "0" or
' "N\A" rather than exceptions.
Option Explicit On
Option Strict On

Imports System
Imports System.Runtime
Imports System.Diagnostics
Imports System.Text.RegularExpressions
Imports System.IO

Namespace Encode_It
Class ffmpegInfo
    ''' <summary>
    ''' These hold the raw captured lines that every later query reads from.
    ''' </summary>
    Dim Program, DefaultAudio, DefaultVideo As String
    ''' <summary>
    ''' GetAudioFormat and vMediaType set these as side effects before aSamplingRate and colorSpace
    ''' use them as search markers.
    ''' </summary>
    Dim vFormat, mType As String
    Dim fileName As String
    ''' <summary>
    ''' frameCount returns this last good value when a new calculation throws.
    ''' </summary>
    Dim SavedFrameCount As Integer

    Public Sub New(ByVal fName As String)
        fileName = fName
        get_ffmpegInfo()
    End Sub

    Function getFileName() As String
        Return fileName
    End Function

    Function fileSizeInMB() As String
        Try
            Dim fnLength As Long
            fnLength = My.Computer.FileSystem.GetFileInfo(fileName).Length
            ' Divides by 1,000,000 (decimal megabytes), so 2,500,000 bytes gives "2.5". Any
            ' failure reading the file gives "0".
            Return CStr(fnLength / 1000000)
        Catch ex As Exception
            Return CStr(0)
        End Try
    End Function

    Private Sub get_ffmpegInfo()
        On Error GoTo SomeError
        ' The relative engine path depends on the working directory. The file name is quoted so
        ' that paths with spaces stay one argument.
        Dim psi As ProcessStartInfo = New ProcessStartInfo("Engines\ffmpeg.exe", "-i " & addQuotes(fileName))
        With psi
            .WindowStyle = ProcessWindowStyle.Hidden
            .UseShellExecute = False
            .RedirectStandardError = True
            .RedirectStandardOutput = True
            .CreateNoWindow = True
        End With
        Dim proc As Process = Process.Start(psi)
        ' ffmpeg writes the stream banner to stderr, so that stream is read to the end before
        ' waiting for exit.
        Dim Response As String = proc.StandardError.ReadToEnd()
        proc.WaitForExit()
        proc.Dispose()
        ' Singleline lets the greedy match run from "Input #0" across lines up to the last "Must"
        ' (case-insensitive), dropping the rest.
        Response = Regex.Match(Response, "\bInput\b\s\#0.*(?=Must)", RegexOptions.IgnoreCase Or RegexOptions.Singleline).Value.Trim
        ' Multiline makes $ stop at the end of the Duration line, e.g. "Duration: 00:01:30.50,
        ' start: 0.000000, bitrate: 800 kb/s".
        Program = Regex.Match(Response, "\bDuration:\s.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline).Value
        ' The lookbehind requires a "Stream #0." prefix, but only the text from "Video:" to the
        ' end of that line is captured.
        Dim defVideo As Match = Regex.Match(Response, "(?<=\bStream\b\s\#0\..*:\s)Video:\s\b.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        Dim defaudio As Match = Regex.Match(Response, "(?<=\bStream\b\s\#0\..*:\s)Audio:\s\b.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        DefaultVideo = defVideo.Value
        DefaultAudio = defaudio.Value
        Exit Sub
' Each branch fills only the first field still Nothing with a placeholder. Resume Next then
' continues after the failing statement, so the later fields are still assigned.
SomeError:
        If TypeOf Err.GetException Is ArgumentOutOfRangeException Then
            If IsNothing(Program) Then
                Program = "Duration: 00:00:00.0, start: 0.000000, bitrate: 0 kb/s"
                Resume Next
            End If
            If IsNothing(DefaultVideo) Then
                DefaultVideo = "Stream #0.0: Video: NA, N/A, 0x0, 0 kb/s, 0 fps(r)"
                Resume Next
            End If
            If IsNothing(DefaultAudio) Then
                ' The text runs from " Audio:" through " stereo" in the raw response, with a comma
                ' appended so the last field still ends in the delimiter that getInfo searches
                ' for.
                If Response.Contains(" Audio:") And Response.Contains(" stereo") Then
                    DefaultAudio = TrimStreamInfo(Response, " Audio:", " stereo") & ","
                Else
                    DefaultAudio = "Stream #0.1: Audio: N/A, 0 Hz, N/A, 0 kb/s"
                End If
                Resume Next
            End If
        End If
        ' Only these two exception types raise a message box; any other error ends the sub with
        ' the fields as they were.
        If TypeOf Err.GetException Is AccessViolationException OrElse TypeOf Err.GetException Is System.ComponentModel.Win32Exception Then MsgBox("Error Starting ffmpegInfo " & Err.Description, MsgBoxStyle.Critical, "Error")
    End Sub

    ''' <summary>
    ''' A positive argument is returned unchanged. Otherwise the Duration text is read as a time of
    ''' day and its parts are summed, e.g. 1 h 2 min 3 s 500 ms gives 3600+120+3+0.5 = 3723.5.
    ''' Failures are logged and give 0.
    ''' </summary>
    Public Function pDurationInSec(Optional ByVal LengthInSeconds As Double = 0) As Double
        Try
            If LengthInSeconds <= 0 Then
                Dim DurationInMs As String = getInfo(Program, "Duration: ", ",")
                Dim totalClient As DateTime = CDate("#" & DurationInMs & "#")
                Dim hours As Integer = CInt(totalClient.Hour * 3600)
                Dim Minutes As Integer = CInt(totalClient.Minute * 60)
                Dim seconds As Integer = CInt(totalClient.Second)
                Dim milSecs As Double = totalClient.Millisecond / 1000
                Return hours + Minutes + seconds + milSecs
            Else
                Return LengthInSeconds
            End If
        Catch ex As Exception
            ErrorLogger(ex, "")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' This uses the same parsing in milliseconds, returned as text, e.g. 2 s 250 ms gives "2250".
    ''' Only an InvalidCastException from an unreadable time becomes "0".
    ''' </summary>
    Public Function pDurationInMilSecs() As String
        Try
            Dim DurationInMs As String = getInfo(Program, "Duration: ", ",")
            Dim totalClient As DateTime = CDate("#" & DurationInMs & "#")
            Dim hours As Integer = totalClient.Hour * 3600000
            Dim Minutes As Integer = totalClient.Minute * 60000
            Dim seconds As Integer = totalClient.Second * 1000
            Dim milSecs As Double = totalClient.Millisecond
            Return CStr(hours + Minutes + seconds + milSecs)
        Catch ex As InvalidCastException
            Return CStr(0)
        End Try
    End Function

    Private Function frameRate() As String
        ' First it looks for a number before " tb(r)", e.g. ", 29.97 tb(r)" gives "29.97". A
        ' non-numeric or non-positive value goes on to the fallback below.
        Dim fr As String = Regex.Match(defaultvideo, "(?<=,\s)\d*\.\d*(?=\stb\(r\))").Value
        If Not IsNumeric(fr) Then
        ElseIf CDbl(fr) <= 0 Then
        Else : Return fr
        End If
        ' The fallback uses the text after the last comma with "fps(r)" removed, which turns the
        ' placeholder's "0 fps(r)" into "0". A line with no comma gives "1".
        Dim lPos As Integer = defaultvideo.LastIndexOf(",")
        If lPos >= 0 Then
            fr = Trim(defaultvideo.Substring(lPos + 1).Replace("fps(r)", ""))
        Else
            Return CStr(1)
        End If
        Return fr
    End Function

    ''' <summary>
    ''' Frames equal seconds times frame rate, rounded by CInt, e.g. 10 s at 25 gives 250. A
    ''' non-positive length means the full duration is used.
    ''' </summary>
    Private Function frameCount(Optional ByVal clipLenInSecs As Double = 0) As Integer
        Try
            If clipLenInSecs <= 0 Then
                SavedFrameCount = CInt(CDbl(pDurationInSec) * CDbl(frameRate()))
            Else : SavedFrameCount = CInt(CDbl(clipLenInSecs) * CDbl(frameRate()))
            End If
            Return SavedFrameCount
        Catch ex As Exception
            Return SavedFrameCount
        End Try
    End Function

    Function GetDAR() As Double
        Dim regExOptions As RegexOptions = Text.RegularExpressions.RegexOptions.IgnoreCase
        Try
            ' Takes the ratio between "DAR " and "]", e.g. "16:9". A non-positive result or any
            ' exception falls back to width divided by height, so 720x480 gives 1.5.
            Dim Response As String = Regex.Match(DefaultVideo, "(?<=\bDAR\b\s)\d*[:/]\d*(?=])", regExOptions).Value
            Dim myratio As Double = AspectRatioStrToDbl(Response)
            If myratio <= 0 Then Throw New Exception("Strange aspect ratio found")
            Return myratio
        Catch ex As Exception
            Return (CDbl(ResHorizontal()) / CDbl(ResVertical))
        End Try
    End Function

    Function vMediaType() As String
        vFormat = getInfo(DefaultVideo, "Video: ", ",")
        Return UCase(vFormat.Replace("video", ""))
    End Function

    Function colorSpace() As String
        vMediaType()
        ' The field after the codec token, e.g. "Video: h264, yuv420p, ..." gives "yuv420p".
        Return getInfo(DefaultVideo, vFormat & ", ", ",")
    End Function

    Function Resolution() As String
        ' The resolution is whatever follows the colour-space field up to "[", so it is only right
        ' if both earlier fields were parsed correctly.
        Return getInfo(DefaultVideo, colorSpace() & ", ", "[")
    End Function

    Function ResolutionSz() As System.Drawing.Size
        Return New Size(CInt(ResHorizontal), CInt(ResVertical))
    End Function

    Function ResHorizontal() As String
        ' The leading "±" gives getInfo a start marker before the width, so "±720x480" yields
        ' "720". ResVertical mirrors this with a trailing "±".
        Return getInfo("±" & Resolution(), "±", "x")
    End Function

    Function ResVertical() As String
        Return getInfo(Resolution() & "±", "x", "±")
    End Function

    ''' <summary>
    ''' Estimates video bitrate as the overall bitrate minus the audio bitrate, e.g. 1500 − 128
    ''' gives "1372". It returns "N\A" when audio is at least the total or when parsing fails.
    ''' </summary>
    Function vBitRate() As String
        Try
            Dim tmpBitrate As String = getInfo(Program, "bitrate: ", " kb/s")
            Dim colBitraite As Object = CInt(tmpBitrate) - CInt(aBitRate)
            If CInt(aBitRate()) >= CInt(tmpBitrate) Then Throw New Exception("Video bitrate no found")
            If IsNothing(colBitraite) Then Return CStr(0)
            Return CStr(colBitraite)
        Catch ex As Exception
            Return "N\A"
        End Try
    End Function

    ''' <summary>
    ''' Sets mType to the raw codec token and maps the known ones to an ffmpeg format name or a
    ''' display label, depending on the flag. Unknown codecs are returned upper-cased.
    ''' </summary>
    Function GetAudioFormat(Optional ByVal GetffmpegOptFmt As Boolean = False) As String
        mType = getInfo(DefaultAudio, "Audio: ", ",")
        Dim tmp As String = ""
        Select Case mType.ToUpper
            Case "LIBA52".ToUpper
                If GetffmpegOptFmt = True Then : tmp = "ac3"
                Else : tmp = "LIBA52 (AC3)"
                End If
            Case "pcm_s16be".ToUpper, "pcm_s16le".ToUpper
                If GetffmpegOptFmt = True Then : tmp = "wav"
                Else : tmp = "PCM (16-bit)"
                End If
            Case Else : tmp = UCase(mType)
        End Select
        Return tmp
    End Function

    Function aSamplingRate() As String
        GetAudioFormat()
        ' The sample rate lies between the codec token and " Hz,", e.g. "mp2, 48000 Hz," gives
        ' "48000".
        Return getInfo(DefaultAudio, mType & ", ", " Hz,")
    End Function

    Function aChannels() As String
        ' Only "stereo", "mono" or a number is accepted. When the channel field is the last on the
        ' line and has no trailing comma, the second regex takes the rest of the line instead.
        Dim tmp As String = getInfo(DefaultAudio, " Hz, ", ",")
        If tmp = "stereo" OrElse tmp = "mono" OrElse IsNumeric(tmp) Then : Return tmp
        Else
            tmp = Regex.Match(DefaultAudio, "\b(?<=Hz,\s).*$").Value.Trim
            If tmp = "stereo" OrElse tmp = "mono" OrElse IsNumeric(tmp) Then : Return tmp
            Else : Return "N\A"
            End If
        End If
    End Function

    Function aBitRate() As String
        ' The bitrate follows the channel field, e.g. "stereo, 192 kb/s" gives "192". Anything
        ' non-numeric becomes "0".
        Dim tmp As String = getInfo(DefaultAudio, aChannels() & ", ", " kb/s")
        If IsNothing(tmp) Or Not IsNumeric(tmp) Then
            Return CStr(0)
        Else
            Return tmp
        End If
    End Function

    ''' <summary>
    ''' Returns the text from the first startStr through the end of the next endStr, trimmed. The
    ''' one caller checks with Contains that both markers exist.
    ''' </summary>
    Private Function TrimStreamInfo(ByVal searchStr As String, ByVal startStr As String, ByVal endStr As String) As String
        Dim startPos, endPos As Integer
        startPos = searchStr.IndexOf(startStr)
        endPos = searchStr.IndexOf(endStr, startPos) + endStr.Length
        Dim str As String = searchStr.Substring(startPos, endPos - startPos)
        Return Trim(str)
    End Function

    Private Function addQuotes(ByVal strIn As String) As String
        Return """" & strIn & """"
    End Function

End Class
End Namespace
