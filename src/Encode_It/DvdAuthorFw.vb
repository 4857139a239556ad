' Produces the project file for the DVD authoring step from a text template resource. Its
' placeholders are filled with details of the encoded video and audio parts and of the menu labels
' saved for the movie title. The constructor turns the resolution, aspect and standard strings
' into numbers and stores the matching screen type on MyScreen. PassFileNames must then supply
' both part files before WriteDvdAuthorGFD runs. That method derives the output paths, has
' BackGroundMaker save a plain JPEG background beside the video, runs two rounds of string
' replacement and passes the text to writeFile.
Imports System.IO
Imports System.Drawing

Namespace Encode_It
Public Class DvdAuthorFw
    Private gBackGround As BackGroundMaker
    Private aFileName As String
    Private vFileName As String
    Private vMovieTitle As String
    Private ResH As String
    Private ResV As String
    Private vFR As String
    Private vFileSize As String
    Private duration As String
    Private LeftPos As Integer
    Private Standard As Integer
    Private AspectRatio As Integer
    Private strAspectRatio As String
    Private FrameRate As Double
    Private strPath As String
    Private DvdAuthorConfigFileName As String
    Private DvdAuthorFname As String
    Private vPartFileSize As Long
    Private aPartFileSize As Long
    Private tSize As Long

    ''' <summary>
    ''' Prefix of most template placeholders: Caption= followed by a double quote.
    ''' </summary>
    Private Const pfix As String = "Caption=" & Chr(&H22)
    ''' <summary>
    ''' Concatenated with &amp; into GFDVERSION, where 1.0 renders as 1.
    ''' </summary>
    Private Const GFD_ver As Single = 1.0

    Private Enum STD As Byte
        [NTSC]
        [PAL]
    End Enum


    Private Enum ScreenAR As Byte
        [FullScreen]
        [WideScreen]
    End Enum

    Private Enum VTS As Byte
        [MultiVTS]
        [SingleVTS]
    End Enum

    Public Sub PassFileNames(ByVal VideoPartFileName As String, _
                             ByVal AudioPartFileName As String)
        vFileName = VideoPartFileName
        aFileName = AudioPartFileName
    End Sub

    ''' <summary>
    ''' Only Center is used, written as its number 2 into every label's Align.
    ''' </summary>
    Private Enum Alignnment As Byte
        [Left]
        [Right]
        [Center]
    End Enum

    Public Sub New(ByVal MovieTitle As String, _
                   ByVal iResolution As String, _
                   ByVal iAspectRatio As String, _
                   ByVal iSTD As String)
        vMovieTitle = MovieTitle

        ' The "-s" is removed and a "±" marker is added on one side, so each number sits between
        ' two delimiters. For 720x480 the width is read from "±720x480" between "±" and "x", and
        ' the height from "720x480±" between "x" and "±".
        ResH = getInfo("±" & iResolution.Replace("-s", ""), "±", "x")
        ResV = getInfo(iResolution.Replace("-s", "") & "±", "x", "±")

        ' Any other standard leaves Standard at 0, the same value as STD.NTSC, and FrameRate at 0.
        If iSTD = "NTSC" Then
            Standard = STD.NTSC
            FrameRate = 29.97

        ElseIf iSTD = "PAL" Then
            Standard = STD.PAL
            FrameRate = 25


        End If

        ' Likewise, any other ratio leaves AspectRatio at 0 (FullScreen) and strAspectRatio unset.
        If iAspectRatio = "4:3" Then
            strAspectRatio = "4:3"
            AspectRatio = ScreenAR.FullScreen


        ElseIf iAspectRatio = "16:9" Then
            strAspectRatio = "16:9"
            AspectRatio = ScreenAR.WideScreen

        End If

        MyScreen.Type = sType()

    End Sub

    Private Function sType() As BackGroundMaker.ScreenType

        ' Standard and AspectRatio only ever hold 0 or 1, so one of these four branches always
        ' matches.
        If Standard = STD.NTSC And AspectRatio = ScreenAR.FullScreen Then
            Return BackGroundMaker.ScreenType.NTSC43

        ElseIf Standard = STD.NTSC And AspectRatio = ScreenAR.WideScreen Then
            Return BackGroundMaker.ScreenType.NTSC169

        ElseIf Standard = STD.PAL And AspectRatio = ScreenAR.FullScreen Then
            Return BackGroundMaker.ScreenType.PAL43

        ElseIf Standard = STD.PAL And AspectRatio = ScreenAR.WideScreen Then
            Return BackGroundMaker.ScreenType.PAL169
        Else

        End If

    End Function


    Public Sub WriteDvdAuthorGFD()

        Dim c As SavedSettings = New SavedSettings("")
        Dim gfd As String = My.Resources.DvdAuthorTxt
        Dim oldStr() As String
        Dim newStr() As String

        Dim i As New ffmpegInfo(vFileName)

        ' This call must come first. Besides returning the .gfd path next to the video,
        ' getFileWithNewExt sets strPath, which the JPEG path below is built from.
        DvdAuthorConfigFileName = getFileWithNewExt(i.getFileName, "gfd")
        ' Combined, not joined with "\": the JPEG is saved by GDI+, which MONO_IOMAP does not reach.
        DvdAuthorFname = Path.Combine(strPath, "default.jpg")

        ' Saves the background JPEG to DvdAuthorFname and stores the full-size safe rectangle on
        ' MyScreen, before the template text refers to that image.
        DrawDVDAuthorBG(c.MyBackGroundColor(255))

        c = Nothing

        Dim dur As String = i.pDurationInMilSecs()
        ' The millisecond string is converted implicitly to Double; ts.ToString later prints it as
        ' hh:mm:ss, e.g. 5400000 gives 01:30:00.
        Dim ts As TimeSpan = TimeSpan.FromMilliseconds(dur)

        Try

            ' Bytes are divided by 1,000,000 and rounded into a Long, half to even. For example,
            ' 4,700,000,000 bytes gives 4700 and 2,500,000 gives 2.
            vPartFileSize = New FileInfo(vFileName).Length / (1000 * 1000)
            aPartFileSize = New FileInfo(aFileName).Length / (1000 * 1000)
            tSize = vPartFileSize + aPartFileSize
        Catch ex As FileNotFoundException
            ' Only a missing file is caught. tSize becomes 0, while vPartFileSize keeps any value
            ' already read.
            tSize = Nothing
        End Try

        ' oldStr(j) is replaced by newStr(j), so both 15-entry arrays must stay in the same order.
        ' Replace changes every occurrence, and a token absent from the template is simply
        ' skipped.
        oldStr = New String(14) {"GFDVERSION=" & Chr(&H22) & Chr(&H22), "NORM=" & Chr(&H22) & "#", "NOTS=" & Chr(&H22) & "#", "MRATIO=" & Chr(&H22) & "#", pfix + "Name=", pfix + "Image=", pfix + "Video=", pfix + "Aspect=", pfix + "Audio1=", pfix + "Size(MB)=", pfix + "ResH=", pfix + "ResV=", pfix + "FPS=", pfix + "Duration=", pfix + "TotalSize(MB)="}

        ' Standard and AspectRatio are Integers, so NORM and MRATIO get 0 or 1. FrameRate.ToString
        ' follows the current culture, giving 29.97 or 29,97.
        newStr = New String(14) {"GFDVERSION=" & Chr(&H22) & GFD_ver & Chr(&H22), "NORM=" & Chr(&H22) & Standard.ToString, "NOTS=" & Chr(&H22) & VTS.MultiVTS, "MRATIO=" & Chr(&H22) & AspectRatio.ToString, pfix + "Name=" & Path.GetFileNameWithoutExtension(aFileName), pfix + "Image=" + DvdAuthorFname, pfix + "Video=" & vFileName, pfix + "Aspect=" & strAspectRatio, pfix + "Audio1=" + aFileName, pfix + "Size(MB)=" + vPartFileSize.ToString, pfix + "ResH=" + ResH, pfix + "ResV=" + ResV, pfix + "FPS=" + Me.FrameRate.ToString, pfix + "Duration=" + ts.ToString, pfix + "TotalSize(MB)=" & tSize.ToString}

        For j As Integer = 0 To oldStr.GetUpperBound(0)
            gfd = gfd.Replace(oldStr(j), newStr(j))
        Next

        'now do the text fields

        Dim d As SavedSettings = New SavedSettings(vMovieTitle)

        Dim strText As String
        ' Each saved label fills nine tokens named after it. For a label named Title, the token
        ' Caption="Text=Title becomes Caption="Text= followed by the label's text.
        For Each label As MyLabel In d.Items

            strText = label.Name

            oldStr = New String(8) {pfix + "Text=" + strText, pfix + "Color=" + strText, pfix + "Width=" + strText, pfix + "Height=" + strText, pfix + "Align=" + strText, pfix + "Left=" + strText, pfix + "Top=" + strText, pfix + "Font=" + strText, pfix + "FontSize=" + strText}

            newStr = New String(8) {"Caption=" + Chr(&H22) + "Text=" + label.Text, _
                                   "Caption=" + Chr(&H22) + "Color=" & label.RGB, _
                                   "Caption=" + Chr(&H22) + "Width=" & label.Rectangle.Width.ToString, _
                                   "Caption=" + Chr(&H22) + "Height=" & label.Rectangle.Height.ToString, _
                                   "Caption=" + Chr(&H22) + "Align=" & Alignnment.Center, _
                                   "Caption=" + Chr(&H22) + "Left=" + label.Location.X.ToString, _
                                   "Caption=" + Chr(&H22) + "Top=" + label.Location.Y.ToString, _
                                   "Caption=" + Chr(&H22) + "Font=" + label.Font.Name, _
                                   "Caption=" + Chr(&H22) + "FontSize=" + label.Font.Size.ToString}


            For j As Integer = 0 To oldStr.GetUpperBound(0)
                gfd = gfd.Replace(oldStr(j), newStr(j))
            Next
        Next

        writeFile(gfd)

    End Sub

    ''' <summary>
    ''' Writes a temporary file first, copies it over any existing config file, then deletes the
    ''' temporary file. Any failure is only shown in a message box, so the caller carries on.
    ''' </summary>
    Private Sub writeFile(ByVal fileData As String)

        Try

            Dim p As FileInfo = New FileInfo(Path.GetTempFileName)
            Dim s As StreamWriter = p.CreateText()
            s.Write(fileData)
            s.Close()
            p.CopyTo(DvdAuthorConfigFileName, True)
            p.Delete()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Example: C:\v\movie.m2v gives C:\v\movie.gfd. On a caught exception the returned string
    ''' names the exception instead of a path, and strPath may be left unset.
    ''' </summary>
    Private Function getFileWithNewExt(ByVal FileName As String, ByVal NewExtension As String) As String

        Try

            Dim pureName As String = Path.GetFileNameWithoutExtension(FileName)
            strPath = Path.GetDirectoryName(FileName)
            Dim newFileName As String = Path.GetFullPath(strPath & "\" & pureName & "." & NewExtension)

            getFileWithNewExt = newFileName

        Catch e1 As PathTooLongException
            Return "Path Too Long Exception"
        Catch e2 As ArgumentException
            Return "Argument Exception"
        Catch e3 As System.Security.SecurityException
            Return "Security Exception"

        End Try


    End Function

    Private Sub DrawDVDAuthorBG(ByVal MyColor As Color)

        Try

            ' This constructor makes no bitmap; Draw builds it for the current screen type.
            ' Passing False keeps it free of the frame and labels, which go into the template
            ' instead.
            gBackGround = New BackGroundMaker(DvdAuthorFname, MyColor)

            gBackGround.Draw(sType, False)

            MyScreen.ActiveTvSafeRectF = gBackGround.tvSafeRectF
            gBackGround.SaveToDisk()


        Catch ex As Exception
            ' Any drawing or saving failure reaches WriteDvdAuthorGFD as this single exception.
            Throw New Exception("BackGround Drawing Error")
        Finally
            ' Runs on success and failure alike, releasing the bitmap, Graphics and encoder
            ' parameters.
            If gBackGround IsNot Nothing Then gBackGround.Dispose()
            gBackGround = Nothing
        End Try

    End Sub

End Class

End Namespace
