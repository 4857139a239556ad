' Runs ffmpeg once on a media file at construction and keeps three lines from its stderr report:
' the Duration line and the first Video and Audio stream lines. Every getter then cuts substrings
' out of those lines, mostly through getInfo, so many results depend on one another. Resolution
' starts after colorSpace, which starts after the codec from vMediaType. aSamplingRate needs the
' codec stored by GetAudioFormat, aBitRate starts after aChannels, and vBitRate subtracts aBitRate
' from the overall bitrate.
Imports System.Text.RegularExpressions

Namespace Encode_It
Friend Class ffmpegInfo
    Inherits Object

#Region " Variables "

    ''' <summary>
    ''' Duration line from the report, for example "Duration: 00:01:30.50, start: ..., bitrate: 1500
    ''' kb/s".
    ''' </summary>
    Private Program As String
    Private DefaultAudio As String
    Private DefaultVideo As String
    ''' <summary>
    ''' True when the trimmed ffmpeg output ends with "Unknown format", in any letter case.
    ''' </summary>
    Private UnknownFormat As Boolean

#End Region

#Region "Properties: Constructor/Destructor "


    ''' <summary>
    ''' Raw codec text set by vMediaType before "video" is removed and the text is upper-cased, so
    ''' colorSpace can still find it in DefaultVideo.
    ''' </summary>
    Private vFormat As String
    ''' <summary>
    ''' Raw audio codec text stored by GetAudioFormat and reused by aSamplingRate as its start
    ''' delimiter.
    ''' </summary>
    Private mType As String
    Private fileName As String


    ''' <summary>
    ''' Last frame count computed; frameCount returns it when a new calculation throws, and it
    ''' starts at 0.
    ''' </summary>
    Dim SavedFrameCount As Integer
#End Region

#Region " Constructor/Destructor "

    Sub New(ByVal fName As String)
        fileName = fName
        get_ffmpegInfo()
    End Sub

#End Region

#Region "Methods: Constructor/Destructor "

    Function getFileName() As String
        Return Me.fileName
    End Function

    ''' <summary>
    ''' Divides by 1,000,000 (decimal megabytes) and formats the number with the current culture, so
    ''' 2,500,000 bytes gives "2.5". Any failure, such as a missing file, gives "0".
    ''' </summary>
    Public Function fileSizeInMB() As String
        Try
            Dim FileSizeInBytes As Long = My.Computer.FileSystem.GetFileInfo(fileName).Length
            Return CType((FileSizeInBytes / 1000000), String)
        Catch ex As Exception
            Return "0"
        End Try
    End Function

#End Region

#Region " Get ffmpegInfo "

    ''' <summary>
    ''' Blocks until ffmpeg exits. The executable path is relative, so it resolves against the
    ''' process's current directory.
    ''' </summary>
    Private Sub get_ffmpegInfo()
        On Error GoTo ErrorHandler
        Dim options As String = "-i " + addQuotes(fileName)
        Dim startInfo As New ProcessStartInfo("Engines\ffmpeg.exe", options)
        With startInfo
            .WindowStyle = ProcessWindowStyle.Hidden
            .UseShellExecute = False
            .RedirectStandardError = True
            .RedirectStandardOutput = True
            .CreateNoWindow = True
        End With

        ' Run Process
        Dim ffMediaInfo As String
        Dim ffProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(startInfo)
        ' Stderr is read to the end before WaitForExit, because waiting first could stall once the
        ' pipe buffer fills.
        ffMediaInfo = ffProcess.StandardError.ReadToEnd()
        ffProcess.WaitForExit()
        ffProcess.Close()
        UnknownFormat = ffMediaInfo.Trim.EndsWith("Unknown format", True, Nothing)

        ' Keeps the text from "Input #0" up to the last "Must": the .* is greedy, and Singleline
        ' lets it span lines. With no such end marker the result is empty, and so are all the
        ' fields read below.
        ffMediaInfo = Regex.Match(ffMediaInfo, "\bInput\b\s\#0.*(?=Must)", RegexOptions.IgnoreCase Or RegexOptions.Singleline).Value.Trim
        Program = Regex.Match(ffMediaInfo, "\bDuration:\s.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline).Value


        Dim vMedia As Match
        Dim aMedia As Match
        ' The lookbehind requires "Stream #0." earlier on the same line and ": " right before
        ' "Video:". Only the first such line is taken, from "Video:" to the end of the line.
        vMedia = Regex.Match(ffMediaInfo, "(?<=\bStream\b\s\#0\..*:\s)Video:\s\b.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        aMedia = Regex.Match(ffMediaInfo, "(?<=\bStream\b\s\#0\..*:\s)Audio:\s\b.*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)

        DefaultVideo = vMedia.Value
        DefaultAudio = aMedia.Value
        Return
' On ArgumentOutOfRangeException, the first of Program, DefaultVideo and DefaultAudio that is
' still Nothing gets a placeholder, and Resume Next continues after the failing statement. For
' audio, the handler first tries to cut " Audio:" through " stereo" out of the raw text. A
' Win32Exception (for example, ffmpeg not found) or an access violation shows a message box. Any
' other error ends the method with the fields as they were.
ErrorHandler:
        If TypeOf (Err.GetException) Is ArgumentOutOfRangeException Then
            If IsNothing(Program) Then
                Program = "Duration: 00:00:00.0, start: 0.000000, bitrate: 0 kb/s"
                Resume Next
            End If
            If IsNothing(DefaultVideo) Then
                DefaultVideo = "Stream #0.0: Video: NA, N/A, 0x0, 0 kb/s, 0 fps(r)"
                Resume Next
            End If
            If IsNothing(DefaultAudio) Then
                If ffMediaInfo.Contains(" Audio:") And ffMediaInfo.Contains(" stereo") Then
                    DefaultAudio = TrimStreamInfo(ffMediaInfo, " Audio:", " stereo") & ","
                Else
                    DefaultAudio = "Stream #0.1: Audio: N/A, 0 Hz, N/A, 0 kb/s"
                End If
                Resume Next
            End If
        ElseIf TypeOf (Err.GetException) Is AccessViolationException OrElse TypeOf (Err.GetException) Is System.ComponentModel.Win32Exception Then
            MsgBox("Error Starting ffmpegInfo " & Err.Description, MsgBoxStyle.Critical, "Error")
        End If
    End Sub

#End Region

    Public ReadOnly Property HasVideo() As Boolean
        Get
            ' In VB, comparing Nothing with "" is True, so an unset field also counts as no video.
            If DefaultVideo = "" Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public ReadOnly Property HasAudio() As Boolean
        Get
            If DefaultAudio = "" Then
                Return False
            End If
            Return True
        End Get
    End Property
    Public ReadOnly Property IsUnknownFormat() As Boolean
        Get
            Return UnknownFormat
        End Get
    End Property
    Public ReadOnly Property HasAudioAndVideo() As Boolean
        Get
            If Not HasAudio OrElse Not HasVideo Then
                Return False
            End If
            Return True
        End Get
    End Property

#Region " Get Duration (HH:MM:SS.dd ) & Time In Sec "
    ''' <summary>
    ''' A positive argument is returned unchanged. Otherwise the text after "Duration: " up to ","
    ''' is parsed as a TimeSpan, so "00:01:30.50" gives 90.5. A failed parse leaves t at zero, so an
    ''' unreadable duration yields 0.
    ''' </summary>
    Public Function pDurationInSec(Optional ByVal LengthInSeconds As Double = 0) As Double
        Try
            If LengthInSeconds <= 0 Then
                Dim time As String = getInfo(Program, "Duration: ", ",")
                Dim t As TimeSpan
                Dim TotalSecs As Double
                TimeSpan.TryParse(time, t)
                TotalSecs = t.TotalSeconds
                Return TotalSecs
            Else
                Return LengthInSeconds
            End If

        Catch ex As InvalidCastException
            ErrorLogger(ex, "pDurationInSec")
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same parse as pDurationInSec but with no override argument: "00:01:30.50" gives 90500.
    ''' </summary>
    Public Function pDurationInMilSecs() As Double
        Try
            Dim time As String = getInfo(Program, "Duration: ", ",")
            Dim t As TimeSpan
            Dim TotalMillisecs As Double
            TimeSpan.TryParse(time, t)
            TotalMillisecs = t.TotalMilliseconds
            Return TotalMillisecs
        Catch ex As InvalidCastException
            ErrorLogger(ex, "pDurationInMilSecs")
            Return 0
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Prefers a decimal number followed by " tb(r)", so ", 25.00 tb(r)" gives "25.00"; the pattern
    ''' needs a decimal point. Otherwise it returns the text after the last comma with "fps(r)"
    ''' removed, so "29.97 fps(r)" gives "29.97". When there is no comma it returns "1".
    ''' </summary>
    Private Function frameRate() As String
        Dim fr As String = Regex.Match(DefaultVideo, "(?<=,\s)\d*\.\d*(?=\stb\(r\))").Value
        If IsNumeric(fr) Then
            If CDbl(fr) > 0 Then
                Return fr
            End If
        End If
        Dim PosCommaLastIndex As Integer = DefaultVideo.LastIndexOf(",")
        If PosCommaLastIndex < 0 Then
            fr = CStr(1)
        Else
            fr = Trim(DefaultVideo.Substring(PosCommaLastIndex + 1).Replace("fps(r)", ""))
        End If
        Return fr
    End Function

    ''' <summary>
    ''' Multiplies duration by frame rate and rounds half to even with CInt: 90.5 s at 25 fps is
    ''' 2262.5, which gives 2262. Any exception, such as a non-numeric frame rate, returns the
    ''' previous count.
    ''' </summary>
    Private Function frameCount(Optional ByVal clipLenInSecs As Double = 0) As Integer
        Try
            If clipLenInSecs <= 0 Then
                SavedFrameCount = CInt((pDurationInSec() * CDbl(frameRate())))
            Else
                SavedFrameCount = CInt(clipLenInSecs * CDbl(frameRate()))
            End If

            Return SavedFrameCount
        Catch ex As Exception
            Return SavedFrameCount
        End Try
    End Function

#Region " Video Info "
    ''' <summary>
    ''' Takes the ratio between "DAR " and "]", in colon or slash form such as "16:9", and uses its
    ''' converted value when it is positive. Otherwise it falls back to width over height, so
    ''' 720x480 gives 1.5. The fallback is outside the Try, so a non-numeric resolution throws to
    ''' the caller.
    ''' </summary>
    Public Function GetDAR() As Double
        'Return type Double that can be multiplied by vertical res.
        Dim prIgnoreCase As RegexOptions = RegexOptions.IgnoreCase
        Try
            Dim aspect As String = Regex.Match(DefaultVideo, "(?<=\bDAR\b\s)\d*[:/]\d*(?=])", prIgnoreCase).Value
            Dim AspectStrToDbl As Double = AspectRatioStrToDbl(aspect)
            If AspectStrToDbl > 0 Then
                Return AspectStrToDbl
            End If
        Catch ex As Exception
        End Try
        Return CDbl(ResHorizontal()) / CDbl(ResVertical())
    End Function
    ''' <summary>
    ''' Also stores the raw codec text in vFormat for colorSpace; only lower-case "video" is removed
    ''' before upper-casing.
    ''' </summary>
    Public Function vMediaType() As String
        vFormat = getInfo(DefaultVideo, "Video: ", ",")
        Return UCase(vFormat.Replace("video", ""))
    End Function
    Public Function colorSpace() As String
        'Bits are (vMediaType,XXX) 
        'PixelFormat is BestColorSpace for size (width,Height)
        vMediaType()
        ' vMediaType is called only to set vFormat, which becomes the start marker "codec, ".
        Return getInfo(DefaultVideo, vFormat & ", ", ",")
    End Function
    Public Function Resolution() As String
        ' Chains codec and color space text to find the start of the size field, so a change to
        ' either parser shifts this one. The size ends at "[SAR ... DAR ...]", or at the next ","
        ' on a line with no such part (an .flv source).
        Return getInfo(DefaultVideo, colorSpace() & ", ", If(DefaultVideo.Contains("["), "[", ","))
    End Function
    ''' <summary>
    ''' CInt throws if either part is not numeric.
    ''' </summary>
    Public Function ResolutionSz() As Size
        Dim h As Integer = CInt(ResHorizontal())
        Dim v As Integer = CInt(ResVertical())
        Return New Size(h, v)
    End Function

    ''' <summary>
    ''' The "±" prefix is a start marker so everything up to "x" can be taken: "720x480" gives
    ''' "720". ResVertical appends the marker as an end instead, giving "480".
    ''' </summary>
    Public Function ResHorizontal() As String
        Return getInfo("±" & Resolution(), "±", "x")
    End Function

    Public Function ResVertical() As String
        Return getInfo(Resolution() & "±", "x", "±")
    End Function

    ''' <summary>
    ''' Subtracts the audio bitrate from the overall bitrate on the Duration line, so 1500 and 128
    ''' give "1372". A failed parse leaves 0. Whenever the audio rate is not below the overall rate,
    ''' including when both are 0, the result is "N\A".
    ''' </summary>
    Public Function vBitRate() As String
        Try
            Dim CombinedBitRate As Integer
            Dim AudioBitRate As Integer
            Integer.TryParse(getInfo(Program, "bitrate: ", " kb/s"), CombinedBitRate)
            Integer.TryParse(aBitRate(), AudioBitRate)
            If AudioBitRate < CombinedBitRate Then
                Return CStr(CombinedBitRate - AudioBitRate)
            End If
        Catch ex As Exception
        End Try
        Return "N\A"

    End Function
#End Region


#Region " Audio Bitrate "

    ''' <summary>
    ''' Also stores the raw codec text in mType for aSamplingRate, and matches it case-insensitively
    ''' by upper-casing. With no audio it returns "" and leaves mType unchanged.
    ''' </summary>
    Public Function GetAudioFormat(Optional ByVal GetffmpegOptFmt As Boolean = False) As String
        'When asking for ffmpegOptFmt function returns the option format for a available audio formats
        'such as AC3 or PCM
        'This will also give the actual audio format which could be MP3, or AAC... 
        Dim aFormat As String = ""
        If HasAudio Then
            mType = getInfo(DefaultAudio, "Audio: ", ",")
            Select Case mType.ToUpper
                Case "LIBA52"
                    If GetffmpegOptFmt Then
                        aFormat = "ac3"
                    Else
                        aFormat = "LIBA52 (AC3)"
                    End If
                Case "pcm_s16be".ToUpper, "pcm_s16le".ToUpper
                    If GetffmpegOptFmt Then
                        aFormat = "wav"
                    Else
                        aFormat = "PCM (16-bit)"
                    End If
                Case Else
                    aFormat = UCase(mType)
            End Select
        End If
        Return aFormat
    End Function

    Public Function aSamplingRate() As String
        GetAudioFormat()
        ' For "Audio: mp3, 44100 Hz, stereo, 128 kb/s", the codec "mp3" is the start marker and
        ' "44100" is returned.
        Return getInfo(DefaultAudio, mType & ", ", " Hz,")
    End Function

    ''' <summary>
    ''' Accepts only "stereo", "mono" or a number. The first attempt needs a comma after the channel
    ''' field. The regex attempt covers lines that end with the channels, such as "48000 Hz, mono".
    ''' </summary>
    Public Function aChannels() As String
        Dim chan As String

        chan = getInfo(DefaultAudio, " Hz, ", ",")
        If chan = "stereo" OrElse chan = "mono" OrElse IsNumeric(chan) Then
            Return chan
        End If

        'Return the next word after Hz,
        chan = (Regex.Match(DefaultAudio, "\b(?<=Hz,\s).*$")).Value.Trim
        If chan = "stereo" OrElse chan = "mono" OrElse IsNumeric(chan) Then
            Return chan
        End If

        Return "N\A"
    End Function


    Public Function aBitRate() As String
        ' Starts after the channel text, so "stereo, 128 kb/s" gives "128"; a Nothing or
        ' non-numeric result becomes "0".
        Dim bitrate As String = getInfo(DefaultAudio, aChannels() & ", ", " kb/s")
        If IsNothing(bitrate) Or Not IsNumeric(bitrate) Then Return CStr(0)
        Return bitrate
    End Function

#End Region

#Region " Helper Methods "
    ''' <summary>
    ''' Returns the trimmed span from the first startStr through the first endStr after it. " Audio:
    ''' mp3, 44100 Hz, stereo" gives "Audio: mp3, 44100 Hz, stereo". A missing startStr makes
    ''' IndexOf throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Function TrimStreamInfo(ByVal searchStr As String, ByVal startStr As String, ByVal endStr As String) As String
        Dim sIndex As Integer
        Dim EIndex As Integer
        sIndex = searchStr.IndexOf(startStr)
        EIndex = (searchStr.IndexOf(endStr, sIndex) + endStr.Length)
        Return Trim(searchStr.Substring(sIndex, EIndex - sIndex))
    End Function

    ''' <summary>
    ''' Quotes the path so that a path containing spaces reaches ffmpeg as a single argument.
    ''' </summary>
    Private Function addQuotes(ByVal strIn As String) As String
        Return Chr(34) & strIn & Chr(34)
    End Function

#End Region

End Class
End Namespace
