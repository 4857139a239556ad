' Helpers for an encoding front end. They parse progress numbers from console text, build option
' strings and file names, give duplicate names numbered suffixes, scale fonts and points by a
' shared image scale, place rectangles inside each other, manage a temp folder and a grid of
' clips, and read and write XML presets. consoleStr must be assigned before strToFrameCount,
' strToFPS or strToSeconds is called; each keeps its last good value in a private field and
' returns it when the text cannot be parsed. Renaming runs getNewName, then incFileName, then
' getInfo, using the "-(" and ")" markers. Preset methods locate a file with
' GetPresetFileNameByPreset, change its Presets element and save it.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Drawing.Drawing2D

Namespace Encode_It
Module Modules

    ''' <summary>
    ''' Delimiters around the counter that incFileName adds to a duplicate name, so "clip" becomes
    ''' "clip-(1)" and then "clip-(2)". getInfo, getMask and maskFound all search for these same two
    ''' strings, so changing one changes how existing names are parsed.
    ''' </summary>
    Private Const startMask As String = "-("
    Private Const endMask As String = ")"
    Friend WindowType As Integer


    ''' <summary>
    ''' Declaration of the Windows shell change-notification function, which RefreshDeskTop calls.
    ''' All arguments are passed as plain integers.
    ''' </summary>
    Private Declare Function SHChangeNotify Lib "Shell32.dll" (ByVal wEventID As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer) As Integer

    Enum WindowStyle
        Shown
        Hiden
    End Enum
    ''' <summary>
    ''' Selects where GetAppTempDir looks for the temp folder. UserDefined and SavedToMySettings are
    ''' handled identically there.
    ''' </summary>
    Enum tempDirType As Byte
        UserDefined
        SystemDefault
        SavedToMySettings
    End Enum
    ''' <summary>
    ''' Fallback temp folder: a "ktmp1" folder under the user's temp path, resolved once when the
    ''' module is first used. rtnAppTmpDir recognises this last folder name and does not add a
    ''' second "ktmp1" level beneath it.
    ''' </summary>
    Private SystemDefaultTempDir As String = IO.Path.GetFullPath(Path.Combine(IO.Path.GetTempPath, "ktmp1"))
    ''' <summary>
    ''' Latest console text. The strTo* parsers read only from this field, so it has to be updated
    ''' before each of them is called.
    ''' </summary>
    Friend consoleStr As String
    Public UrlStackTracker As New List(Of String)
    ''' <summary>
    ''' The numeric values matter. DG1_RowAdded casts the JobType cell value straight to this enum
    ''' and treats 0 To 3 as one range, so reordering or renumbering the first four members changes
    ''' which cells get tagged.
    ''' </summary>
    Enum frameJobType As Byte
        A_NTSC_Wide = 0
        B_NTSC_Full = 1
        C_PAL_Wide = 2
        D_PAL_Full = 3
        E_MPEG2 = 4
        F_MPEG4 = 5
        G_SamsungSVI = 6
        H_iPod = 7
        I_PSP = 8
        J_FLV = 9
        K_GIF = 10
        L_MP3 = 11
        M_AAC = 12
        N_Demutiplex = 13
        O_AdScan = 14
        P_None = 15
    End Enum
    ''' <summary>
    ''' D_LocalFile is 4 and E_Unknown is 3, so the numbers do not follow declaration order. Code
    ''' that stores or compares these as numbers must use the explicit values.
    ''' </summary>
    Enum LinkType As Byte
        A_YouTube = 0
        B_Google = 1
        C_RemoteFile = 2
        D_LocalFile = 4
        E_Unknown = 3
    End Enum
#Region "Module Properties"
    ''' <summary>
    ''' Extensions that FileTypeOk compares with a lower-cased EndsWith test. Entries must therefore
    ''' be lower case and include the leading dot.
    ''' </summary>
    Friend srcFileTypes() As String = {".avs", ".svi", ".mpg", ".vob", ".avi", ".ts", ".flv", ".mp4"}
    ''' <summary>
    ''' Suffix that changeFileNameExt inserts before the new extension, so "movie.avi" becomes
    ''' "movie_New.mpg".
    ''' </summary>
    Friend appendStr As String = "_New"
    Friend tPageB_NotShown As Boolean = True 'This must be here to show the CL-Options Button once when its shown.
#End Region
#Region "Encode Strings"


#Region "Console String Parse"
    Friend Function SecsToSpanStr(ByVal SecondsIn As Double) As String

        If SecondsIn <= 0 Then Return "-"
        ' Whole seconds are truncated, and the first digit of the milliseconds is appended. For
        ' example, 3725.46 gives "01:02:05" and "460", producing "01:02:05.4". Zero or negative
        ' input gives "-".
        Dim sHMS As String = System.TimeSpan.FromSeconds(Math.Floor(SecondsIn)).ToString() 'Hrs, Min, Sec
        Dim tM As String = System.TimeSpan.FromSeconds(SecondsIn).Milliseconds.ToString         'Milliseconds
        Return sHMS & "." & Left(tM, 1)
    End Function

    ''' <summary>
    ''' Builds a display label, not a font description that can be parsed back. CInt rounds the size
    ''' to a whole number (9.75 gives 10), and the style is the enum text, such as "Bold, Italic"
    ''' for combined flags.
    ''' </summary>
    Friend Function FontToString(ByVal fnt As Font) As String
        Dim Name As String = CStr(fnt.Name)
        Dim Sz As Integer = CInt(fnt.Size)
        Dim style As String = CStr(fnt.Style.ToString)
        Dim sFnt As String  'Simple Font
        sFnt = "Font: " & Name & ", " & Sz & ", " & style
        Return sFnt
    End Function

    ''' <summary>
    ''' Joins the non-empty fragments in argument order, trimming each and putting one space before
    ''' it, then adds a trailing space. Prefix "a" and frameRate " b " with all others empty give "
    ''' a b ". When every argument is empty the result is a single space. A whitespace-only argument
    ''' passes the &lt;&gt; "" test and is trimmed to nothing, which still adds a lone space.
    ''' </summary>
    Public Function VideoString(ByVal Prefix As String, ByVal frameRate As String, ByVal AspectRatio As String, _
                                ByVal GopSize As String, ByVal DIL As String, ByVal HiQuality As String, _
                                ByVal TwoPass As String, ByVal vBitRate As String, ByVal FrameSize As String, _
                                ByVal Duration As String, ByVal Suffix As String) As String

        ' Array order fixes the order of the options in the result, so new parameters must be
        ' placed here in the position they should appear.
        Dim controls() As String = {Prefix, frameRate, AspectRatio, GopSize, DIL, HiQuality, _
                                    TwoPass, vBitRate, FrameSize, Duration, Suffix}
        Dim buildStr As String = ""
        For Each Item As String In controls
            If Item <> "" Then
                Item = Item.Trim
                Item = String.Format(" {0}", Item)
                buildStr &= Item
            End If
        Next
        Return String.Format("{0} ", buildStr)
    End Function

    ''' <summary>Tests if a FileName is one of the valid files types.</summary>
    ''' <param name="fileName">The fully qualified path and filename.</param>
    ''' <param name="OkExts">An array of valid file extensions/types that are ok to work on.</param>
    ''' <returns>Boolean: True if file type is OK to proceed.</returns>
    Friend Function FileTypeOk(ByVal fileName As String, ByVal OkExts As String()) As Boolean
        ' Asterisks are stripped, so wildcard patterns such as "*.avi" work as plain extensions.
        ' Only fileName is lower-cased, so an upper-case pattern never matches. A pattern of "*"
        ' becomes empty and matches every name, and an empty OkExts array returns False.
        Dim ok As Boolean = False
        For Each okExt As String In OkExts
            okExt = okExt.Replace("*", "")
            If fileName.ToLower.EndsWith(okExt) Then
                Return True
            End If
        Next
        Return ok
    End Function

    ''' <summary>
    ''' Blank or non-numeric text becomes 0. Numeric text goes through CInt, which rounds halves to
    ''' even (2.5 gives 2) and throws OverflowException outside the Integer range. A Nothing
    ''' argument is treated as blank, because Trim returns an empty string for it.
    ''' </summary>
    Friend Function ReplaceWithZero(ByVal inputStr As String) As Integer
        If Trim(inputStr) = "" Or Not (IsNumeric(inputStr)) Then
            Return 0
        Else
            Return CInt(inputStr)
        End If
    End Function

    ''' <summary>Builds a string of File Extentions/Types for display,
    ''' based on the passed array of extentions.</summary>
    ''' <param name="srcFileTypes">The array of File Extentions to scan for.</param>
    ''' <returns>A string of file extensions that will be used for a message display.</returns>
    Friend Function strFileTypes(ByVal srcFileTypes() As String) As String
        ' Each extension gets ", " after it, and then only the last comma is removed, leaving a
        ' trailing space: {".avs", ".svi"} gives ".avs, .svi ". The array must not be empty,
        ' because LastIndexOf then returns -1 and Remove throws.
        Dim buildStr As String = String.Empty
        For Each Item As String In srcFileTypes
            buildStr &= Item & ", "
        Next
        buildStr = buildStr.Remove(buildStr.LastIndexOf(","), 1)
        Return buildStr
    End Function

    ''' <summary>
    ''' Last successfully parsed values, returned when the current console text lacks the field or
    ''' holds a non-number. They start at zero and keep their values for the life of the module.
    ''' </summary>
    Private OldFrameCount As Integer
    Private OldFPS As Integer
    Private OldSeconds As Double

    ''' <summary>
    ''' Reads the text between the last "frame=" and the next "fps=" in consoleStr. For "frame=  120
    ''' fps= 30 q=2.0", getInfo returns "120". When getInfo gives "N\A", IsNumeric fails and the
    ''' cached count is returned instead.
    ''' </summary>
    Friend Function strToFrameCount() As Integer
        Dim outStr As String = getInfo(consoleStr, "frame=", "fps=")
        If IsNumeric(outStr) Then
            OldFrameCount = CInt(outStr)
            Return CInt(outStr)
        Else
            Return OldFrameCount
        End If
    End Function
    ''' <summary>
    ''' Uses the same pattern between "fps=" and "q=". A reading such as "29.97" passes IsNumeric,
    ''' and CInt rounds it to 30 before it is cached and returned.
    ''' </summary>
    Friend Function strToFPS() As Integer
        Dim outStr As String = getInfo(consoleStr, "fps=", "q=")
        If IsNumeric(outStr) Then
            OldFPS = CInt(outStr)
            Return CInt(outStr)
        Else
            Return OldFPS
        End If
    End Function
    ''' <summary>
    ''' Takes the text between "time=" and "bitrate=". Only plain numbers pass IsNumeric, so a
    ''' clock-style value such as "00:01:05.20" is rejected and the previous seconds value is
    ''' returned.
    ''' </summary>
    Friend Function strToSeconds() As Double
        Dim outStr As String = getInfo(consoleStr, "time=", "bitrate=")
        If IsNumeric(outStr) Then
            OldSeconds = CDbl(outStr)
            Return CDbl(outStr)
        Else
            Return OldSeconds
        End If
    End Function

#End Region
#Region "Calculations"
    ''' <summary>
    ''' Accepts only digits, one ':' or '/', and digits again. "16:9" gives about 1.778 and "4/3"
    ''' about 1.333; anything else, including "1.85:1" or embedded spaces, returns 0. The lookahead
    ''' and lookbehind patterns take the two sides of the same validated string. A zero denominator
    ''' gives Double infinity rather than an exception.
    ''' </summary>
    Friend Function AspectRatioStrToDbl(ByVal AspectRatioAsString As String) As Double
        If Regex.IsMatch(AspectRatioAsString, "^\d+[:/]\d+$") Then
            Dim numerator As Double = CDbl(Regex.Match(AspectRatioAsString, "^\d*(?=[:/]\d*$)").Value)
            Dim denominator As Double = CDbl(Regex.Match(AspectRatioAsString, "(?<=^\d*[:/])\d*$").Value)
            Return CDbl(numerator / denominator)
        Else
            Return 0
        End If
    End Function

#End Region
#Region "Concatenate Data"

    ''' <summary>
    ''' The loop runs from 0 to lCount inclusive, so it returns lCount + 1 line breaks: 2 gives
    ''' three CrLf pairs. 0 is caught first and gives an empty string.
    ''' </summary>
    Friend Function addLine(ByVal lCount As Byte) As String
        If lCount = 0 Then Return ""
        Dim retStr As String = ""
        For i As Integer = 0 To lCount
            retStr &= vbCrLf
        Next
        Return retStr
    End Function

#End Region
#Region "Avi Build-It"
    ''' <summary>
    ''' Maps a friendly audio name, ignoring case, to a codec identifier wrapped as " -acodec name
    ''' ". An unknown name leaves the identifier empty, giving " -acodec  ". Lower-casing the whole
    ''' result leaves these fixed identifiers unchanged.
    ''' </summary>
    Friend Function aCodecString(ByVal friendlyName As String) As String
        Dim retStr As String
        Select Case friendlyName.ToUpper
            Case "MP3"
                retStr = "libmp3lame"
            Case "MP2"
                retStr = "mp2"
            Case "AAC"
                retStr = "libfaac"
            Case "AC3"
                retStr = "ac3"
            Case "WAV"
                retStr = "pcm_s16le"
            Case Else
                retStr = ""
        End Select
        retStr = String.Format(" -acodec {0} ", retStr)
        Return retStr.ToLower
    End Function
    ''' <summary>
    ''' Several spellings are accepted for each MPEG generation. Any other input keeps "NA", giving
    ''' " -vcodec NA ". Unlike aCodecString the result is not lower-cased, but every mapped value is
    ''' already lower case.
    ''' </summary>
    Friend Function vCodecString(ByVal friendlyName As String) As String
        Dim retStr As String = "NA"
        Select Case friendlyName.ToUpper
            Case "MPEG2", "MPEG-2", "MPEG-II", "MPEGII"
                retStr = "mpeg2video"
            Case "MPEG4", "MPEG-4", "MPEG-VI", "MPEGVI"
                retStr = "mpeg4"
            Case "MPEG1", "MPEG-1", "MPEG-I", "MPEGI"
                retStr = "mpeg1video"
        End Select

        retStr = String.Format(" -vcodec {0} ", retStr)
        Return retStr

    End Function
    ''' <summary>
    ''' "avi" and "svi" both map to the avi format. Any other name passes through lower-cased, so
    ''' "MP4" gives " -f mp4 ". Because the Case Else always assigns, the "NA" start value is never
    ''' returned.
    ''' </summary>
    Friend Function avFormatString(ByVal friendlyName As String) As String
        Dim retStr As String = "NA"
        Select Case friendlyName.ToLower
            Case "avi", "svi"
                retStr = "avi"
            Case Else
                retStr = friendlyName.ToLower
        End Select
        retStr = String.Format(" -f {0} ", retStr)
        Return retStr

    End Function
#End Region
#Region "FileSize Formatting"
    ''' <summary>
    ''' Uses decimal kilobytes (1000 bytes) and the "#,#" format, which rounds to a whole number and
    ''' adds group separators. 1500 gives "2 KB", 1234567 gives "1,235 KB" and 999 gives "999
    ''' bytes". Zero or negative sizes match no case and return an empty string.
    ''' </summary>
    Friend Function fmtByteToKiloBytes(ByVal fSize As Long) As String
        Dim retStr As String = ""
        Dim kb As Double

        Select Case True
            Case fSize >= 1000
                kb = fSize / 1000
                retStr = kb.ToString("#,#") & " KB"
            Case fSize >= 1
                retStr = fSize.ToString("#,#") & " bytes"
        End Select

        Return retStr
    End Function

#End Region
#End Region
#Region "Scaled Font Code"
    ''' <summary>
    ''' Shows a FontDialog seeded with DefaultFont and returns the chosen font divided by the shared
    ''' image scale, after rounding the point size. A 12 pt choice at scale 2 gives 6 pt. The dialog
    ''' result is ignored, so Cancel returns the seeded font scaled the same way. ImageScale is held
    ''' as Object, so the arithmetic is late bound.
    ''' </summary>
    Friend Function GetScaledFontDlg(ByVal DefaultFont As Font) As Font
        Dim ImageScale As Object = ImageScaleHolder.ImageScale
        Dim FntDialog As New FontDialog()
        FntDialog.Font = DefaultFont
        FntDialog.ShowDialog()
        Dim sClcFont As Font = New Font(FntDialog.Font.Name, _
                                        CSng(Math.Round(FntDialog.Font.Size, 0) / ImageScale), _
                                        FntDialog.Font.Style, _
                                        GraphicsUnit.Point)
        Return sClcFont
    End Function

    ''' <summary>
    ''' Reverse of GetScaledDnFont: rounds to whole points, then multiplies by the image scale, so
    ''' 6.4 pt at scale 2 becomes 12 pt. Because of the rounding, a down-and-up round trip can end
    ''' at a different size from the one it started with.
    ''' </summary>
    Friend Function GetFullSizeFont(ByVal ScaledFont As Font) As Font
        Dim ImageScale As Object = ImageScaleHolder.ImageScale
        Dim dbHitTestFont As Font = _
                    New Font(ScaledFont.Name, _
                             CSng(CSng(Math.Round(ScaledFont.Size, 0)) * ImageScale), _
                             ScaledFont.Style, _
                             GraphicsUnit.Point)

        Return dbHitTestFont
    End Function
    ''' <summary> Converts a Full Size Font to a Down-Sampled sized Font</summary>
    ''' <param name="FullSizeFont">The Full Size Font to be converted</param>
    ''' <returns>DownSampledFont as Font</returns>
    Friend Function GetScaledDnFont(ByVal FullSizeFont As Font) As Font
        ' Rounds before dividing, so 13 pt at scale 2 becomes 6.5 pt. Scaling that back with
        ' GetFullSizeFont rounds 6.5 to 6 (Math.Round rounds halves to even) and gives 12 pt, not
        ' 13.
        Dim ImageScale As Object = ImageScaleHolder.ImageScale
        Dim DownSampledFont As Font = _
                    New Font(FullSizeFont.Name, _
                             CSng(CSng(Math.Round(FullSizeFont.Size, 0)) / ImageScale), _
                             FullSizeFont.Style, _
                             GraphicsUnit.Point)
        Return DownSampledFont
    End Function
#End Region
#Region "Standard File Methods"

    ''' <summary>Formats string by adding quotes to prevent file name errors including embeded spaces.</summary>
    ''' <param name="strIn">The string to be qouted.</param>
    ''' <returns>Returns the quoted string.</returns>
    Friend Function addQuotes(ByVal strIn As String) As String
        ' No escaping is done. A value that already contains a double quote keeps it as it is
        ' inside the added quotes.
        Return """" & strIn & """"
    End Function

    ''' <summary>Changes the file name extention, by removing the current extention if any
    ''' and adding the desired extention passed in, while adding the approriate string to the
    ''' file name if it exists.</summary>
    ''' <param name="fileIn">The file to be worked on.</param>
    ''' <param name="NewExt">The string containing the new extention to bw added. Passed to default .mpg.</param>
    ''' <returns>Returns the changed file name with the file's new passed extention.</returns>
    Friend Function changeFileNameExt(ByVal fileIn As String, Optional ByVal NewExt As String = ".mpg") As String
        ' Returns a bare file name with no folder. The directory and old extension are dropped,
        ' then appendStr and NewExt are added, so "C:\v\clip.avi" with ".mp4" gives
        ' "clip_New.mp4". NewExt must include its dot.
        Dim newFileName As String = IO.Path.GetFileNameWithoutExtension(fileIn)
        newFileName &= appendStr & NewExt
        Return newFileName
    End Function

    Friend Function changeFileExt(ByVal fileIn As String, ByVal NewExt As String) As String
        ' Unlike changeFileNameExt, this keeps the folder and adds no suffix, and GetFullPath
        ' normalises the result: "C:\v\clip.avi" with ".mpg" gives "C:\v\clip.mpg". For a bare
        ' name the directory part is empty, so the leading backslash makes the result relative to
        ' the current drive's root.
        Dim newFileName As String = IO.Path.GetFileNameWithoutExtension(fileIn)
        Dim newfilePath As String = IO.Path.GetDirectoryName(fileIn)
        newFileName = Path.GetFullPath(newfilePath & "\" & newFileName & NewExt)
        Return newFileName
    End Function

#End Region
#Region "Regex Parsing"
    ''' <summary>Returns two delimited strings from a search string.</summary>
    ''' <param name="searchStr">String to be searched.</param>
    ''' <param name="startStr">Found at end of string to be returned.</param>
    ''' <param name="EndStr">Found at start of string to be returned.</param>
    ''' <returns>String between startstr and endstr.</returns>
    Friend Function getInfo(ByVal searchStr As String, ByVal startStr As String, ByVal endStr As String) As String
        ' Finds the last occurrence of startStr, then the first endStr after it, and returns the
        ' trimmed text between them. In "frame=1 fps=2 frame= 30 fps=4", with "frame=" and "fps=",
        ' it returns "30". A missing startStr, a missing endStr (IndexOf returns -1 and Substring
        ' throws) or a Nothing searchStr all give the literal "N\A".
        Dim indexStart, lastStart As Integer
        Dim rtnStr As String
        Try
            lastStart = searchStr.LastIndexOf(startStr)
            If lastStart < 0 Then
                Return "N\A"
            Else
                indexStart = lastStart + startStr.Length
            End If
            Dim indexEnd As Integer = searchStr.IndexOf(endStr, indexStart)
            Dim fullStr As String = searchStr.Substring(indexStart, indexEnd - indexStart)
            rtnStr = fullStr.Trim
        Catch ex As ArgumentOutOfRangeException
            rtnStr = "N\A"
        Catch ex2 As NullReferenceException
            rtnStr = "N\A"
        End Try
        Return rtnStr
    End Function

    ''' <summary>
    ''' Same as getInfo, except that it starts from the first occurrence of startStr and reports
    ''' failure with an empty string instead of "N\A".
    ''' </summary>
    Friend Function getInfoS(ByVal searchStr As String, ByVal startStr As String, ByVal endStr As String) As String
        Dim indexStart, lastStart As Integer
        Dim rtnStr As String
        Try
            lastStart = searchStr.IndexOf(startStr)
            If lastStart < 0 Then
                Return ""
            Else
                indexStart = lastStart + startStr.Length
            End If
            Dim indexEnd As Integer = searchStr.IndexOf(endStr, indexStart)
            Dim fullStr As String = searchStr.Substring(indexStart, indexEnd - indexStart)
            rtnStr = fullStr.Trim
        Catch ex As ArgumentOutOfRangeException
            rtnStr = ""
        Catch ex2 As NullReferenceException
            rtnStr = ""
        End Try
        Return rtnStr
    End Function

#End Region
#Region "One Line Conditional statements"
    ''' <summary>
    ''' Exact, case-insensitive match with ToLower on both sides. Unlike IsInArrayLst it does not
    ''' trim. An empty list returns False, and a Nothing item throws on ToLower.
    ''' </summary>
    Friend Function IsInLstOfStr(ByVal item As String, ByVal lst As List(Of String)) As Boolean
        item = item.ToLower
        For Each str As String In lst
            If item = str.ToLower Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Trims and lower-cases both sides, so " HQ " matches "hq". The loop variable is typed String,
    ''' so every ArrayList element must convert to String.
    ''' </summary>
    Friend Function IsInArrayLst(ByVal item As String, ByVal arrayLst As ArrayList) As Boolean
        item = Trim(item.ToLower)
        For Each str As String In arrayLst
            If item = Trim(str.ToLower) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the text after the last '/', so "a/b/clip.flv" gives "clip.flv". A path ending in
    ''' '/' gives an empty string, as does a path with no '/' at all.
    ''' </summary>
    Friend Function GetHttpFileName(ByVal filePath As String) As String

        If filePath.Length = 0 OrElse Not filePath.Contains("/") Then Return String.Empty

        Dim startIndex As Integer = filePath.LastIndexOf("/") + 1
        Dim length As Integer = filePath.Length - startIndex

        Return filePath.Substring(startIndex, length)
    End Function
#End Region
#Region "Returns Loc when passed a rectangular array"
    ''' <summary>
    ''' The placement helpers below take a two-element array: index 0 gives the size of the item
    ''' being placed and index 1 the rectangle it is placed in. GetTop returns one pixel inside the
    ''' target's top edge. It declares no return type, so the Integer comes back as Object.
    ''' </summary>
    Friend Function GetTop(ByVal Rect_N_Cont() As Rectangle)
        Dim Target As Rectangle = Rect_N_Cont(1) 'There will only ever be two rectangles in the array
        Return Target.Top + 1
    End Function
    ''' <summary>
    ''' Returns one pixel inside the target's left edge. Like GetTop, the result is typed Object.
    ''' </summary>
    Friend Function GetLeft(ByVal Rect_N_Cont() As Rectangle)
        Dim Target As Rectangle = Rect_N_Cont(1) 'There will only ever be two rectangles in the array
        Return Target.Left + 1
    End Function
    ''' <summary>
    ''' Left coordinate that centres item 0 horizontally in item 1. A target 100 wide at Left 20 and
    ''' an item 40 wide give 50 - 20 + 20 = 50. CInt rounds halves to even, so an odd difference in
    ''' width can move the result by a pixel.
    ''' </summary>
    Friend Function GetCenter(ByVal Rect_N_Cont() As Rectangle) As Integer
        Dim Container, Target As Rectangle
        Container = Rect_N_Cont(0)
        Target = Rect_N_Cont(1)
        Return CInt(Target.Width / 2 - Container.Width / 2 + Target.Left)
    End Function
    ''' <summary>
    ''' Vertical counterpart of GetCenter. A target 60 high at Top 10 and an item 20 high give 30 -
    ''' 10 + 10 = 30.
    ''' </summary>
    Friend Function GetMiddle(ByVal Rect_N_Cont() As Rectangle) As Integer
        Dim Container, Target As Rectangle
        Container = Rect_N_Cont(0)
        Target = Rect_N_Cont(1)
        Return CInt(Target.Height / 2 - Container.Height / 2 + Target.Top)
    End Function
    ''' <summary>
    ''' Top coordinate that puts item 0 flush with the target's bottom edge and then one pixel
    ''' higher. Target Bottom 200 and item height 50 give 149.
    ''' </summary>
    Friend Function GetBottom(ByVal Rect_N_Cont() As Rectangle) As Integer
        Dim Container, Target As Rectangle
        Container = Rect_N_Cont(0)
        Target = Rect_N_Cont(1)
        Dim LocStp1 As Integer = Target.Bottom - Container.Height
        Return (LocStp1) - 1 'Account for 1 pixel border
    End Function
    ''' <summary>
    ''' Left coordinate that puts item 0 flush with the target's right edge, one pixel in. Target
    ''' Right 300 and item width 80 give 219.
    ''' </summary>
    Friend Function GetRight(ByVal Rect_N_Cont() As Rectangle) As Integer
        Dim Container, Target As Rectangle
        Container = Rect_N_Cont(0)
        Target = Rect_N_Cont(1)
        Dim LocStp1 As Integer = Target.Right - Container.Width
        Return (LocStp1) - 1 'Account for 1 pixel border
    End Function
#End Region
#Region "Down-Sample/Up-Scaling Routines for ScaledFonts"
    ''' <summary>
    ''' Multiplies each coordinate by the shared image scale, so (10, 4) at scale 2 gives (20, 8).
    ''' </summary>
    Friend Function UpScalePoint(ByVal pt As Point) As Point
        Return New Point(pt.X * ImageScaleHolder.ImageScale, pt.Y * ImageScaleHolder.ImageScale)
    End Function
    ''' <summary>
    ''' Returns a rectangle at vLocation that is 3 pixels narrower than rSize and the same height.
    ''' </summary>
    Friend Function GetMyRectange(ByVal vLocation As Point, ByVal rSize As Size) As Rectangle
        Return New Rectangle(vLocation, New Size(rSize.Width - 3, rSize.Height))
    End Function
#End Region
#Region "Sort() Rename() NewName()"
    ''' <summary>Tests if a Filename exists in the DataGridDataGridViewCol1; or if
    '''           a Project item exists in the Projects Menu</summary>
    ''' <param name="fnameIn">The Full Filename to test.</param>
    ''' <param name="ColName">The (Filename) column to test against.</param>
    ''' <param name="dg1Rows">The RowsCollection of the data grid to test against.</param>
    ''' <param name="TSMIs">The DropDownItems Collection of the project name to test against.</param>
    ''' <returns>Boolean: True if the File Exists.</returns>
    ''' <remarks>All of these methods were originally added to deal with weak file name bugs.
    '''         However the supressInvalidChars() method was then used to contain illegal keystrokes.</remarks>
    ''' 
    Friend Function DG1_CellValueExists(ByVal fnameIn As String, ByVal ColName As String, _
                                        Optional ByVal dg1Rows As DataGridViewRowCollection = Nothing, _
                                        Optional ByVal TSMIs As ToolStripItemCollection = Nothing) As Boolean
        ' Exactly one source should be passed. With dg1Rows Nothing, the menu item texts are
        ' collected; with TSMIs Nothing, the ColName cell of every row is collected. If both are
        ' passed, neither branch runs and the result is False. If both are Nothing, the first loop
        ' enumerates a Nothing collection and throws.
        Dim fnamesLst As New List(Of String)

        'Create a List() of string items from the source
        If IsNothing(dg1Rows) Then
            ' The loop variable is typed ToolStripMenuItem, so any other kind of drop-down item,
            ' such as a separator, fails the cast.
            For Each menuItem As ToolStripMenuItem In TSMIs
                fnamesLst.Add(menuItem.Text)
            Next
        ElseIf IsNothing(TSMIs) Then
            For Each row As DataGridViewRow In dg1Rows
                ' A cell whose Value is Nothing throws on ToString. Every row must therefore have
                ' ColName filled in.
                fnamesLst.Add(row.Cells(ColName).Value.ToString)
            Next
        End If

        'Test the source
        If IsInLstOfStr(fnameIn, fnamesLst) Then '"Filename"
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>Re-numbers a dataGrid1 Rows index property value (i.e. for the Clip#).</summary>
    ''' <param name="myDG">The dataGrid1 to be normalized/renumbered.</param>
    Friend Sub renumberRows(ByVal myDG As DataGridView)
        ' Writes 1-based numbers into the "Clip" column in the current row order. Call it after
        ' rows are added, removed or sorted to keep the numbering contiguous.
        For i As Integer = 0 To myDG.Rows.Count - 1
            myDG.Rows(i).Cells("Clip").Value = i + 1
        Next
    End Sub

    ''' <summary>Private routine to increment a selected Filename.</summary>
    ''' <param name="CellValue"></param>
    ''' <returns></returns>
    Friend Function getNewName(ByVal CellValue As String, _
                               Optional ByVal dgRows As DataGridViewRowCollection = Nothing, _
                               Optional ByVal TSMIs As ToolStripItemCollection = Nothing) As String

        ' Keeps incrementing until the name is unused in the source that was passed. With "clip"
        ' and "clip-(1)" already taken, "clip" becomes "clip-(1)" and then "clip-(2)". As in
        ' DG1_CellValueExists, passing both sources skips both loops and returns CellValue
        ' unchanged. The grid column checked is always "Filename".
        If IsNothing(dgRows) Then
            Do While DG1_CellValueExists(CellValue, "Filename", , TSMIs)
                CellValue = incFileName(CellValue)
            Loop
        ElseIf IsNothing(TSMIs) Then
            Do While DG1_CellValueExists(CellValue, "Filename", dgRows)
                CellValue = incFileName(CellValue)
            Loop
        End If

        Return CellValue
    End Function

    ''' <summary>
    ''' Reads the number between the last "-(" and the following ")", adds one, strips the old
    ''' marker and appends the new one. When there is no marker, or its content is not numeric, CInt
    ''' throws and "-(1)" is added to the name as it stands, so "clip-(x)" becomes "clip-(x)-(1)".
    ''' </summary>
    Private Function incFileName(ByVal fname As String) As String
        Dim MaskNumber As Integer
        Try
            MaskNumber = CInt(getInfo(fname, startMask, endMask))
            MaskNumber += 1
            fname = removeMask(fname)
            Return (fname & startMask & MaskNumber & endMask)
        Catch ex As Exception
            'If there is no MaskNumber, its () or non-numeric data so add one
            Return (fname & "-(" & "1)")
        End Try
    End Function

    ''' <summary>
    ''' String.Replace removes every copy of the marker text, not just the last one, so "a-(1)b-(1)"
    ''' becomes "ab". Names without a numeric marker are returned unchanged.
    ''' </summary>
    Private Function removeMask(ByVal fname As String) As String
        Dim fnelem As String 'FileName Element
        Dim fnnum As String 'FileName Mask
        fnelem = getInfo(fname, startMask, endMask)
        fnnum = getMask(fname)
        If maskFound(fname) Then
            fname = fname.Replace(fnnum, "")
        Else
            fname = fname
        End If
        Return fname
    End Function

    ''' <summary>
    ''' Rebuilds the marker from whatever getInfo finds, such as "-(3)". With no marker it produces
    ''' "-(N\A)", which is why removeMask checks maskFound before using the result.
    ''' </summary>
    Private Function getMask(ByVal fname As String) As String
        Dim fnelem As String 'FileName Element
        fnelem = getInfo(fname, startMask, endMask)
        Dim MaskStrBuilder As String
        MaskStrBuilder = startMask & fnelem & endMask
        Return MaskStrBuilder
    End Function

    ''' <summary>
    ''' True only when the marker content passes IsNumeric. The thrown exception is caught at once
    ''' and only leads to the False return. IsNumeric also accepts values such as "2.5", which CInt
    ''' in incFileName then rounds.
    ''' </summary>
    Private Function maskFound(ByVal fname As String) As Boolean
        Try
            Dim fnelem As String 'FileName Element
            fnelem = getInfo(fname, startMask, endMask)
            If IsNumeric(fnelem) Then
                Return True
            Else
                Throw New Exception("No Mask Found")
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function


#End Region
#Region "IsEven IsOdd ToggleME!"
    ''' <summary>
    ''' Defined as the negation of IsOddNumber, so fractional values such as 2.5 count as odd and
    ''' therefore not even.
    ''' </summary>
    Friend Function IsEvenNumber(ByVal NumberIn As Double) As Boolean
        Return (Not IsOddNumber(NumberIn))
    End Function
    ''' <summary>
    ''' Any nonzero remainder counts as odd. This includes fractions (2.5 Mod 2 is 0.5) and negative
    ''' odd numbers (-3 Mod 2 is -1).
    ''' </summary>
    Friend Function IsOddNumber(ByVal NumberIn As Double) As Boolean
        Select Case (NumberIn Mod 2D)
            Case 0D : Return False
            Case Else : Return True
        End Select
    End Function

#End Region


    ''' <summary>Events associated with the Donation Button</summary>
    ''' <param name="e"></param>
    Friend Sub btnDonationClicked(ByVal e As MouseEventArgs)

        ' Acts only on the left mouse button. It plays the click sound in the background without
        ' waiting, then opens a page through ProcessStarter, which reports any launch failure
        ' itself.
        If (e.Button = MouseButtons.Left) Then
            My.Computer.Audio.Play(My.Resources.MouseClick, AudioPlayMode.Background)
            ProcessStarter("http://donate.example/Donations.html")
        End If

    End Sub

    ''' <summary>
    ''' Opens a file, document or URL with its default handler. Only Win32Exception is caught; it is
    ''' shown, logged and turned into a Nothing result. Process.Start can also return Nothing when
    ''' no new process is created, so callers must allow for Nothing either way.
    ''' </summary>
    Friend Function ProcessStarter(ByVal filename As String) As System.Diagnostics.Process
        Dim rtnProcess As Process
        Try
            rtnProcess = System.Diagnostics.Process.Start(filename)
        Catch ex As System.ComponentModel.Win32Exception
            MsgBox(ex.Message)
            ErrorLogger(ex, "")
            rtnProcess = Nothing
        End Try
        Return rtnProcess
    End Function

    ''' <summary>Writes the (.ico) Project Icon to a file</summary>
    ''' <returns>The string containing the application path and the Icon file name.</returns>
    Friend Function WrtProjIcon2Disk() As String
        ' Writes the embedded icon to ProjectIcon.ico in the current directory, which need not be
        ' the program folder, and overwrites any existing file. The StreamWriter is created only
        ' to reach its FileStream, and the icon is written to that stream directly. On any failure
        ' the error is logged and an empty string is returned instead of the path.
        Dim icoPath As String
        Try
            icoPath = CurDir() & "\ProjectIcon.ico"
            Dim rsrcIco As System.Drawing.Icon = My.Resources.ProjectIcon
            Dim fileStream As Stream = New StreamWriter(icoPath).BaseStream
            rsrcIco.Save(fileStream)
            rsrcIco.Dispose()
            fileStream.Close()
            fileStream.Dispose()
        Catch ex As Exception
            ErrorLogger(ex, "")
            Return ""
        End Try

        Return icoPath
    End Function

    ''' <summary>
    ''' Replaces the file contents with the trimmed text, because append is False. Errors are logged
    ''' and not raised, so the caller cannot tell whether the write succeeded.
    ''' </summary>
    Friend Sub WriteFile(ByVal filename As String, ByVal text As String)
        Try
            My.Computer.FileSystem.WriteAllText(filename, text.Trim, False)
        Catch ex As Exception
            ErrorLogger(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed contents. If the file cannot be read, the error is logged and an empty
    ''' string is returned, so a failed read looks the same as an empty file.
    ''' </summary>
    Friend Function ReadFile(ByVal filename As String) As String
        Try
            Dim retStr As String = IO.File.ReadAllText(filename)
            Return retStr.Trim
        Catch ex As Exception
            ErrorLogger(ex, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sends one shell change notification with the event code shown and every other argument zero.
    ''' The return value is not used.
    ''' </summary>
    Friend Sub RefreshDeskTop()
        SHChangeNotify(&H8000000, 0, 0, 0)
    End Sub
#Region "Graphics Code"


    ''' <summary>
    ''' KeyPress handler. Backspace, ChrW(8), is always let through. Any character in the system's
    ''' invalid file-name set is swallowed by setting Handled, and a beep plays. Pasted text does
    ''' not raise KeyPress, so it is not filtered here.
    ''' </summary>
    Friend Sub supressInvalidFilenameKeys(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = ChrW(8) Then e.Handled = False : Exit Sub
        Dim InvalidFilenameChars As New List(Of Char)
        InvalidFilenameChars.AddRange(IO.Path.GetInvalidFileNameChars)
        If InvalidFilenameChars.Contains(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' Same filter using the invalid path character set, which is smaller than the file-name set,
    ''' so path separators such as '\' are still accepted.
    ''' </summary>
    Friend Sub supressInvalidFilePathKeys(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = ChrW(8) Then e.Handled = False : Exit Sub
        Dim InvalidFilePathChars As New List(Of Char)
        InvalidFilePathChars.AddRange(IO.Path.GetInvalidPathChars)
        If InvalidFilePathChars.Contains(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Stricter filter that blocks space and the listed punctuation, including '-', '(' and ')',
    ''' the characters of the rename counter. Letters, digits and '_' pass. Backspace is checked
    ''' after the array is built and is always allowed.
    ''' </summary>
    Friend Sub supressKeys(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim InvalidCharsArr() As Char = {" "c, "~"c, "`"c, "!"c, "@"c, "#"c, "$"c, "%"c, "*"c, "|"c, "^"c, "&"c, "*"c, _
                                         "("c, ")"c, "-"c, "+"c, "="c, "{"c, "}"c, "|"c, "["c, "]"c, "\"c, ";"c, _
                                         """"c, ":"c, "'"c, "<"c, ">"c, "?"c, ","c, "."c, "/"c, "*"c}
        If e.KeyChar = ChrW(8) Then e.Handled = False : Exit Sub
        Dim InvalidChars As New List(Of Char)
        InvalidChars.AddRange(InvalidCharsArr)

        If InvalidChars.Contains(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub
#End Region
#Region "Datagrid Logic"

    ''' <summary>
    ''' Returns the text after the first occurrence of colName up to the next '&gt;'. With "FPS="
    ''' and "&lt;FPS=25&gt;&lt;AR=16:9&gt;" it returns "25". A missing colName or a missing '&gt;'
    ''' produces wrong offsets or an ArgumentOutOfRangeException.
    ''' </summary>
    Friend Function getColData(ByVal colName As String, ByVal rowData As String) As String
        Dim startIndx As Integer = rowData.IndexOf(colName) + colName.Length
        Dim endIndx As Integer = rowData.IndexOf(">", startIndx)
        Dim fullstring As String = rowData.Substring(startIndx, endIndx - startIndx)
        Return fullstring
    End Function

    ''' <summary>
    ''' UserDefined and SavedToMySettings both read the saved path and fall back to
    ''' SystemDefaultTempDir when it is empty. SystemDefault uses the fallback directly.
    ''' createTempDir then makes sure the path ends in a "ktmp1" folder that exists, and returns ""
    ''' if it cannot.
    ''' </summary>
    Friend Function GetAppTempDir(ByVal DirectoryType As tempDirType) As String
        Dim rtnStr As String = ""
        Dim tempStr As String
        Select Case DirectoryType
            Case tempDirType.UserDefined, tempDirType.SavedToMySettings
                tempStr = My.Settings.sDefaultTempPath
                ' VB treats Nothing as equal to "" in string comparison, so a Nothing setting
                ' already passes the first test and also takes the fallback.
                If tempStr = "" Or IsNothing(tempStr) Then
                    rtnStr = SystemDefaultTempDir
                Else
                    rtnStr = tempStr
                End If
            Case tempDirType.SystemDefault
                rtnStr = SystemDefaultTempDir
        End Select
        rtnStr = createTempDir(rtnStr)
        Return rtnStr
    End Function

    ''' <summary>
    ''' Creates the folder when it is missing and returns its full path. Any exception, such as
    ''' invalid characters or denied access, shows a message box and returns an empty string, which
    ''' callers need to check before using the path.
    ''' </summary>
    Private Function createTempDir(ByVal fname As String) As String
        Try
            fname = rtnAppTmpDir(fname)
            If IO.Directory.Exists(fname) = False Then
                fname = IO.Directory.CreateDirectory(fname).FullName
                Return fname
            End If
            Return fname
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Bad filename", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Appends "\ktmp1" unless the last path segment is exactly "ktmp1", so "D:\work" becomes
    ''' "D:\work\ktmp1" and "D:\work\ktmp1" is left alone. The match is case-sensitive. A trailing
    ''' backslash makes GetFileName return an empty string, so "D:\work\ktmp1\" gets a second
    ''' "ktmp1" level.
    ''' </summary>
    Private Function rtnAppTmpDir(ByVal dir As String) As String
        Dim Filename As String = IO.Path.GetFileName(dir)

        Select Case Filename
            Case "ktmp1"
            Case Else : dir = Path.GetFullPath(dir & "\ktmp1")
        End Select
        Return dir
    End Function

    ''' <summary>
    ''' Maps grid column names to tooltip text. Keys must match the column names exactly, including
    ''' spaces as in " - | +". Unknown names are returned as their own tooltip.
    ''' </summary>
    Friend Function getColToolTips(ByVal ColumnName As String) As String

        Dim tt As String = Nothing
        Dim CName As String = ColumnName
        Select Case CName
            Case "AR"
                tt = "Aspect Ratio"
            Case "FPS"
                tt = "Frame Rate "
            Case "DUR"
                tt = "Clip duration (i.e. 30 to encode first 30 seconds of clip only."
            Case "BR(v)"
                tt = "Video Bit Rate or Constant Quality Setting"
            Case "GOP"
                tt = "Group of Pictures Size"
            Case "Hi-Q"
                tt = "High Quality"
            Case "DIL"
                tt = "Deinterlace"
            Case "2-Pass"
                tt = "2-Pass Encoding"
            Case " - | +"
                tt = "Crop | Pad"
            Case "Codec"
                tt = "Audio Codec Setting"
            Case "BR(a)"
                tt = "Audio Bit Rate"
            Case "CHs"
                tt = "Audio Channels"
            Case "Encode"
                tt = "Re-Encode Clip"
            Case "- Ad(s)"
                tt = "Scan clip for Ads"
            Case "Demux"
                tt = "Demutiplex clip"
            Case "KHz"
                tt = "Audio Sampling Frequency"
            Case Else
                tt = ColumnName
        End Select
        Return tt
    End Function
#End Region
#Region "Old Library Functs"
    ''' <summary>
    ''' Fills the client area with a two-colour gradient from TopAndBottom(0) to TopAndBottom(1) in
    ''' the given direction, so the array needs at least two colours. The brush rectangle uses
    ''' frm.Size, the outer size, rather than the client size. A zero width or height makes the
    ''' LinearGradientBrush constructor throw.
    ''' </summary>
    Friend Sub FadePainter(ByVal frm As Control, ByVal e As PaintEventArgs, ByVal TopAndBottom() As Color, ByVal Mode As LinearGradientMode)

        Dim g As Graphics = e.Graphics
        Using br As LinearGradientBrush = New LinearGradientBrush(New Rectangle(New Point(0, 0), frm.Size), TopAndBottom(0), TopAndBottom(1), Mode)

            g.FillRectangle(br, frm.ClientRectangle)
        End Using
    End Sub

    ''' <summary>
    ''' Reads hidden column names from MyConst.hiddenColsStr in memory or from the saved setting.
    ''' Entries are expected as "HiddenCol1:=name±", "HiddenCol2:=name±" and so on. Reading stops at
    ''' the first index whose value is missing or not in MyConst.dgColumns, so numbering must run
    ''' without gaps from 1, and at most 255 entries are read.
    ''' </summary>
    Friend Function SavedHiddenColsLst(Optional ByVal GetFromMemory As Boolean = False) As List(Of String)
        Dim rtnLst As New List(Of String)
        Dim HiddenCols As String
        If GetFromMemory = True Then
            HiddenCols = MyConst.hiddenColsStr
        Else
            HiddenCols = My.Settings.sHiddenCols
        End If


        For colCount As Integer = 1 To 255
            ' getInfo matches the last occurrence of each key, so if a key appears twice, the
            ' later entry wins.
            Dim ColName As String = getInfo(HiddenCols, "HiddenCol" & colCount & ":=", "±")

            If Array.IndexOf(MyConst.dgColumns, ColName) >= 0 Then
                rtnLst.Add(ColName)
            Else
                Exit For
            End If
        Next

        Return rtnLst

    End Function

    ''' <summary>
    ''' Starts with five diagnostic column names and removes some according to switches found among
    ''' the command-line arguments. Each switch found also rewrites the main window title, so the
    ''' last one checked is the one shown. The makeTitles switch returns an empty list at once, and
    ''' later switches are not checked. ArrayList.Contains matches exactly and is case-sensitive.
    ''' </summary>
    Friend Function DiagnosticColsLst() As List(Of String)
        Dim rtnLst As New List(Of String)
        Dim commandLineArgs As New ArrayList(My.Application.CommandLineArgs)
        Dim claArray() As String = {"CropPadSize", "FullPath", "JobType", "ClipDurInSecs", "Options"}

        Dim rtnCol As New List(Of String)(claArray)
        ' MyConst.claLst must hold at least six entries, because indices 2 to 5 name the
        ' recognised switches.
        Dim makeTitles As String = MyConst.claLst(2)
        Dim FullPaths As String = MyConst.claLst(3)
        Dim rmOpts As String = MyConst.claLst(4)
        Dim jobTypes As String = MyConst.claLst(5)

        If commandLineArgs.Contains(makeTitles) Then
            Modules.UpdateTitle(makeTitles)
            rtnCol.Clear()
            Return rtnCol
        End If
        If commandLineArgs.Contains(FullPaths) Then
            Modules.UpdateTitle(FullPaths)
            rtnCol.Remove("CropPadSize")
        End If
        If commandLineArgs.Contains(rmOpts) Then
            Modules.UpdateTitle(rmOpts)
            rtnCol.Remove("Options")
        End If
        If commandLineArgs.Contains(jobTypes) Then
            Modules.UpdateTitle(jobTypes)
            rtnCol.Remove("JobType")
        End If

        Return rtnCol
    End Function

    ''' <summary>
    ''' Sets the main form caption to the product name, " - " and the argument. Each call overwrites
    ''' the previous caption rather than adding to it.
    ''' </summary>
    Friend Sub UpdateTitle(ByVal CommandLineArguement As String)
        Dim MainFrm As Form = My.Forms.MainFrm
        With MainFrm
            .Text = My.Application.Info.ProductName & Space(1) & "-" & Space(1) & CommandLineArguement
        End With
    End Sub

    ''' <summary>
    ''' Hides every column that DiagnosticColsLst names, except "Filename". Each name must exist in
    ''' dgCols, or the Item lookup throws. This method only hides columns and never makes one
    ''' visible again.
    ''' </summary>
    Friend Sub HideDiagnosticCols(ByVal dgCols As DataGridViewColumnCollection)
        For Each ColName As String In DiagnosticColsLst()
            If Not ColName = "Filename" Then _
                dgCols.Item(ColName).Visible = False
        Next
    End Sub

#End Region
#Region "Project Menu logic"

    ''' <summary>
    ''' Radio-style selection in the Projects drop-down. The matching item is checked and recorded
    ''' as the active project name and menu item, and all others are unchecked. If item is not in
    ''' the menu, everything is unchecked and the active project fields keep their previous values.
    ''' </summary>
    Friend Sub CheckedMenuItem(ByVal item As ToolStripItem)
        Dim Menu As ToolStripMenuItem = MainFrm.tsmiProjects
        For Each tsMI As ToolStripMenuItem In Menu.DropDownItems
            If item.Equals(tsMI) = True Then
                tsMI.Checked = True
                MyConst.ActiveProjectName = tsMI.Text
                MyConst.ActivePrjTsmi = tsMI
            Else
                tsMI.Checked = False
            End If
        Next
    End Sub

#End Region
#Region "TempDirectory logic"
    ''' <summary>
    ''' Permanently deletes the immediate subfolders, with their contents, and then the top-level
    ''' files, leaving the folder itself. The first failure shows a message, is logged and stops the
    ''' remaining deletions. A folder that does not exist is ignored.
    ''' </summary>
    Friend Sub ClearDirectory(ByVal dir As String)
        If Directory.Exists(dir) Then
            Try
                With My.Computer.FileSystem
                    Dim searchArr() As String = {"*.*"}
                    For Each archivo As String In .GetDirectories(dir, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, searchArr)
                        My.Computer.FileSystem.DeleteDirectory(archivo, _
                                    FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, _
                                    FileIO.UICancelOption.DoNothing)
                    Next
                    For Each archivo As String In .GetFiles(dir, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, searchArr)
                        My.Computer.FileSystem.DeleteFile(archivo, _
                                    FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, _
                                    FileIO.UICancelOption.DoNothing)
                    Next
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ErrorLogger(ex, "")
                Exit Sub
            End Try
        End If
    End Sub
#End Region
#Region "TemplateDev"

    ''' <summary>
    ''' Sizes the grid to the output group box less fixed margins of 39 pixels in width and 68 in
    ''' height, so it has to be called again whenever the group box is resized.
    ''' </summary>
    Friend Sub SetDgvSize(ByVal DGV As DataGridView)
        Dim GroupSize As Size = MainFrm.grpOutput.Size
        Dim windowSize As New Size(GroupSize.Width - 39, GroupSize.Height - 68)
        DGV.Size = windowSize
    End Sub

    ''' <summary>
    ''' Handler for a project menu item whose Tag holds that project's DataGridView. It swaps the
    ''' displayed grid, marks the project as active, enables Remove only when the parent menu holds
    ''' two or more projects, and enables Save only when the grid has rows.
    ''' </summary>
    Friend Sub projectItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim clickedMenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim currentPrjDG As DataGridView = DirectCast(clickedMenuItem.Tag, DataGridView)
        Dim outputGroupBox As GroupBox = MainFrm.grpOutput
        Dim removeControl As Control
        Dim saveJobtsb As ToolStripButton = MainFrm.tsBtnSaveJob
        Dim rmvProjecttsb As ToolStripButton = MainFrm.tsBtnRemovePrj

        'Remove the last datagrid
        For Each removeControl In outputGroupBox.Controls
            If TypeOf removeControl Is DataGridView Then
                outputGroupBox.Controls.Remove(removeControl)
            End If
        Next removeControl
        Modules.CheckedMenuItem(clickedMenuItem) 'Mark project as active

        'Add the next datagrid
        outputGroupBox.Controls.Add(currentPrjDG)

        'If no datagridview or No project to be worked on then Disable save button and remove button
        Dim prjCount As Integer = DirectCast(clickedMenuItem.OwnerItem, ToolStripMenuItem).DropDownItems.Count
        Select Case True
            Case prjCount <= 1 'Is there or only has one project to be worked on
                rmvProjecttsb.Enabled = False
            Case prjCount >= 2
                rmvProjecttsb.Enabled = True
        End Select

        Dim itemCount As Integer = currentPrjDG.Rows.Count
        Select Case True
            Case itemCount <= 0
                saveJobtsb.Enabled = False
            Case Else
                saveJobtsb.Enabled = True
        End Select
    End Sub

#End Region
#Region "DataGrid1 Events and Methods"

    ''' <summary>
    ''' RowsAdded handler that sets the string "CancelEvent" as the Tag of chosen cells, based on
    ''' the row's JobType value and the selected preset. Only e.RowIndex is processed, so when
    ''' several rows arrive in one event, only the first is tagged.
    ''' </summary>
    Friend Sub DG1_RowAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)
        Dim dg As DataGridView = DirectCast(sender, DataGridView)
        ' Setting the grid's own Tag to "CancelEvent" switches this handler off completely.
        If dg.Tag = "CancelEvent" Then Exit Sub
        Dim rowIndex As Integer = e.RowIndex
        ' The row is selected and the Save button enabled only when the grid is already placed in
        ' a parent control.
        If Not IsNothing(dg.Parent) Then
            GoToLastRow(dg, rowIndex)
            MainFrm.tsBtnSaveJob.Enabled = True
        End If
        dg.Item("Clip", rowIndex).Tag = "CancelEvent"
        dg.Item("Comments", rowIndex).Tag = "CancelEvent"
        ' The JobType cell must hold a value that converts to frameJobType. Values outside every
        ' Case below leave only Clip and Comments tagged.
        Dim jobType As frameJobType = CType(dg.Item("JobType", rowIndex).Value, frameJobType)
        Select Case jobType
            ' Values 0 to 3 are the four NTSC and PAL frame jobs, which share one set of tagged
            ' cells.
            Case 0 To 3
                For Each Item As String In New String() {"Resolution", "AR", "FPS", "DUR"}
                    dg.Item(Item, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.E_MPEG2
                For Each Item As String In New String() {"Encode", "- Ad(s)", "Demux", "DUR"}
                    dg.Item(Item, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.F_MPEG4
                For Each Item As String In New String() {"Encode", "- Ad(s)", "Demux", "DIL", "GOP", "AR", "DUR"}
                    dg.Item(Item, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.J_FLV, frameJobType.K_GIF
                For Each Item As String In New String() {"Encode", "- Ad(s)", "Demux", "Codec", "DIL", _
                                                         "GOP", "AR", "2-Pass", "Hi-Q", "DUR"}
                    dg.Item(Item, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.L_MP3
                ' For MP3 jobs the text-box cells in this list are also set to "-", except DUR,
                ' which keeps its value.
                For Each Item As String In New String() {"Encode", "- Ad(s)", "FPS", "Demux", " - | +", "Hi-Q", "Resolution", "DIL", _
                                                         "GOP", "AR", "2-Pass", "DUR"}
                    With dg.Item(Item, rowIndex)
                        .Tag = "CancelEvent"
                        If TypeOf dg.Item(Item, rowIndex) Is DataGridViewTextBoxCell Then
                            If Not .OwningColumn.Name = "DUR" Then .Value = "-"
                        End If
                    End With
                Next

            ' Demultiplex and ad-scan jobs tag every cell in the row except Filename.
            Case frameJobType.N_Demutiplex, frameJobType.O_AdScan
                For Each cell As DataGridViewCell In dg.Rows(rowIndex).Cells
                    If Not cell.OwningColumn.Name = "Filename" Then _
                    cell.Tag = "CancelEvent"
                Next
        End Select

        'Update the CancelEvent() in case the RowAdded event is user added.
        Dim IsInArray As Boolean = Modules.IsInArrayLst(MainFrm.cmbPresets.SelectedItem.ToString, MyConst.alUserRW)
        If IsInArray Then
            For Each Item As String In New String() {"Encode", "- Ad(s)", "Demux", "DIL", _
                                                        "GOP", "AR", "DUR"}
                dg.Item(Item, rowIndex).Tag = "CancelEvent"
            Next
        End If

        If Not IsNothing(dg.Parent) Then
            If MainFrm.tsmiProjects.DropDownItems.Count = 0 Then
                ' Runs only when the Projects menu has no items yet. A KissProject is created, and
                ' the grid is added to the output group box and shown.
                Dim p As New KissProject
                MainFrm.grpOutput.Controls.Add(dg)
                dg.Show()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Selects a row and makes it current: RowNumber when it is zero or more, otherwise the last
    ''' row. On an empty grid LastRow is -1 and the Rows lookup throws.
    ''' </summary>
    Friend Sub GoToLastRow(ByVal DG1 As DataGridView, Optional ByVal RowNumber As Integer = -1)
        Dim LastRow As Integer
        Dim wasVisible As Boolean
        If Not RowNumber < 0 Then
            LastRow = RowNumber
        Else
            LastRow = DG1.Rows.Count - 1
        End If

        ' The visibility of Clip is saved first and restored after the move, so the column looks
        ' the same afterwards.
        wasVisible = DG1.Columns("Clip").Visible
        DG1.Columns("Clip").Visible = True 'You need to bring the hidden coll in so Cursor follows.
        DG1.CurrentCell = DG1.Rows(LastRow).Cells("Clip")
        DG1.Columns("Clip").Visible = wasVisible
        DG1.Rows(LastRow).Selected = True
    End Sub

    Private Function IsValidUrl(ByVal url As String) As Boolean

        Dim retBool As Boolean
        If IsNothing(url) Then url = ""
        retBool = False
        If url.ToLower.StartsWith("www.") Then url = "http://" & url

        Dim requestThing As System.Net.HttpWebRequest
        Dim responseThing As System.Net.HttpWebResponse = Nothing
        Try
            requestThing = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            responseThing = CType(requestThing.GetResponse(), System.Net.HttpWebResponse)
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not (responseThing Is Nothing) Then
                responseThing.Close()
            End If
        End Try

    End Function

    Private Function TypeOfUrl(ByVal url As String) As LinkType
        url = url.ToLower
        Select Case True
            Case url.IndexOf(".youtube.com/watch", StringComparison.CurrentCultureIgnoreCase) > -1 OrElse _
                    url.StartsWith("http://www.youtube.com") OrElse url.StartsWith("http://youtube.com")
                Return LinkType.A_YouTube
            Case url.Contains(".cache.googlevideo.com")
                Return LinkType.A_YouTube
            Case url.StartsWith("http://") And FileTypeOk(url, srcFileTypes)
                Return LinkType.C_RemoteFile
            Case Else
                Return LinkType.E_Unknown
        End Select
    End Function

    ''' <summary>
    ''' File.Exists already returns False for bad or inaccessible paths; the Try also covers
    ''' anything it might throw. A folder returns False, because File.Exists checks only files.
    ''' </summary>
    Friend Function IsLocalFile(ByVal linkOrFileName As String) As Boolean
        Try
            Dim FileExits As Boolean = IO.File.Exists(linkOrFileName)
            Return FileExits
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An existing local file wins over any URL match. Otherwise the TypeOfUrl result is passed
    ''' through, and any other value becomes E_Unknown.
    ''' </summary>
    Friend Function WhereIsThisFile(ByVal linkOrFileName As String) As LinkType
        If IsLocalFile(linkOrFileName) Then
            Return LinkType.D_LocalFile
        Else
            Select Case TypeOfUrl(linkOrFileName)
                Case LinkType.A_YouTube
                    Return LinkType.A_YouTube
                Case LinkType.B_Google
                    Return LinkType.B_Google
                Case LinkType.C_RemoteFile
                    Return LinkType.C_RemoteFile
                Case Else
                    Return LinkType.E_Unknown
            End Select
        End If
    End Function

    ''' <summary>
    ''' Replaces each character that is invalid in a file name with '_'. Separators and ':' are
    ''' among them, so a full path such as "C:\a\b.txt" becomes "C__a_b.txt". Pass only the
    ''' file-name part when the folder must be kept.
    ''' </summary>
    Friend Function ReplaceInvalidChars(ByVal PathIn As String) As String
        Dim invalidChars() As Char = IO.Path.GetInvalidFileNameChars()
        For Each invalidChar As Char In invalidChars
            If InStr(PathIn, invalidChar) > 0 Then PathIn = Replace(PathIn, invalidChar, "_")
        Next
        Return PathIn
    End Function

#End Region
#Region "Preset Code"


    ''' <summary>
    ''' Static presets are checked first, against MyConst.alStaticRW, then user presets by loading
    ''' the user file. Both checks ignore case. A name in both lists resolves to the static file,
    ''' and a name in neither gives an empty string.
    ''' </summary>
    Public Function GetPresetFileNameByPreset(ByVal PresetName As String) As String
        Dim PresetFileName As String = ""
        If Modules.IsInArrayLst(PresetName, MyConst.alStaticRW) Then
            PresetFileName = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlStaticPresets)
        Else
            If Modules.IsInLstOfStr(PresetName, Modules.GetPresetList(MyConst.PresetTypes.xmlUserPresets)) Then
                PresetFileName = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
            End If
        End If
        Return PresetFileName
    End Function
    ''' <summary>
    ''' Loads static presets from the embedded resource text, or user presets from their file, and
    ''' returns the name attribute of each /Presets/Preset element in document order. A Preset
    ''' without a name attribute throws, and a missing user file makes Load throw.
    ''' </summary>
    Friend Function GetPresetList(ByVal PresetType As MyConst.PresetTypes) As List(Of String)

        Dim xmlDoc As New XmlDocument
        Dim PresetNameList As New List(Of String)
        Select Case PresetType
            Case MyConst.PresetTypes.xmlStaticPresets
                xmlDoc.LoadXml(My.Resources.Presets)
            Case MyConst.PresetTypes.xmlUserPresets
                xmlDoc.Load(MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets))
        End Select

        Dim xmlDocNodes As XmlNodeList = xmlDoc.SelectNodes("/Presets/Preset")
        For Each xNode As XmlNode In xmlDocNodes
            PresetNameList.Add(xNode.Attributes("name").Value)
        Next

        Return PresetNameList
    End Function

    ''' <summary>
    ''' XPath 1.0 string literals have no escape for quotes. The value is wrapped in single quotes,
    ''' or in double quotes, or, when it contains both, split into a concat() call, so a'b"c becomes
    ''' concat('a', "'", 'b"c').
    ''' </summary>
    Friend Function XPathLiteral(ByVal value As String) As String
        If Not value.Contains("'") Then Return "'" & value & "'"
        If Not value.Contains("""") Then Return """" & value & """"
        Return "concat('" & value.Replace("'", "', ""'"", '") & "')"
    End Function

    ''' <summary>
    ''' Edits the user preset file only. It reads the whole file, removes the first Preset whose
    ''' name matches exactly (XPath comparison is case-sensitive), saves, and returns the removed
    ''' node's name. If nothing matches, SelectSingleNode returns Nothing and RemoveChild throws.
    ''' </summary>
    Public Function PresetDeleter(ByVal PresetName As String) As String
        Dim xmlDoc As New XmlDocument
        Dim userFileName As String = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
        Dim xmlsw As IO.StreamReader = New IO.FileInfo(userFileName).OpenText
        ' The reader is closed before Save, so the file is not held open while it is being
        ' rewritten.
        xmlDoc.LoadXml(xmlsw.ReadToEnd)
        xmlsw.Close()
        xmlsw.Dispose()
        Dim rtnDocNode As XmlNode 'Variable that is returned to caller.
        Dim docParent As XmlNode = xmlDoc.SelectSingleNode("//Presets") 'The Preset Parent Node.
        Dim docChild As XmlElement = DirectCast(xmlDoc.SelectSingleNode("//Preset[@name=" & XPathLiteral(PresetName) & "]"), _
                                                XmlElement) 'The Preset to be removed.
        rtnDocNode = docParent.RemoveChild(docChild)
        xmlDoc.Save(userFileName) 'Re-save the document

        Return rtnDocNode.Attributes("name").Value
    End Function

    Public Sub ReplacePreset(ByVal PresetName As String, ByVal newPresetNode As XmlNode)
        Dim xmlDoc As New XmlDocument
        ' ImportNode copies the node into this document so it can be inserted here. LoadXml
        ' replaces the content but keeps the same XmlDocument, so the imported node still belongs
        ' to it.
        newPresetNode = xmlDoc.ImportNode(newPresetNode, True)

        ' Uses whichever file, static or user, holds the name. A name in neither file gives an
        ' empty file name, and FileInfo throws on it.
        Dim userFileName As String = GetPresetFileNameByPreset(PresetName)
        Dim xmlsw As IO.StreamReader = New IO.FileInfo(userFileName).OpenText
        xmlDoc.LoadXml(xmlsw.ReadToEnd)
        xmlsw.Close()
        xmlsw.Dispose()

        Dim docParent As XmlNode = xmlDoc.SelectSingleNode("//Presets")
        Dim docChild As XmlNode = xmlDoc.SelectSingleNode("//Preset[@name=" & XPathLiteral(PresetName) & "]")
        docParent.ReplaceChild(newPresetNode, docChild)
        xmlDoc.Save(userFileName)

    End Sub
    ''' <summary>
    ''' Turns the state of the given controls into a new Preset element named PresetName, appended
    ''' under Presets in the file that holds that name, or in the user file for a new name. An
    ''' existing Preset with the same name is not removed, so saving adds a second element with that
    ''' name. The new element is returned either way.
    ''' </summary>
    Function UpdatePresetNode(ByVal PresetName As String, ByVal tpAudioCtrls As TabPage, _
                              ByVal tpVideoCtrls As TabPage, ByVal tpSettingsCtrls As Panel, _
                              ByVal WpdControls() As Control, Optional ByVal SaveToDisk As Boolean = True) _
                         As XmlElement

        Dim EnabledLast As Boolean = True 'OrElse True to ignore this property.
        Dim xmlDoc As New XmlDocument
        Dim isStatic, isDynamic As Boolean
        Dim isEmpty As Boolean = False
        ' A name found in neither file is treated as new and written to the user file; isStatic
        ' and isDynamic record which file was found.
        Dim PresetFileName As String = GetPresetFileNameByPreset(PresetName)
        If Not PresetFileName = "" Then
            Select Case PresetFileName
                Case MyConst.GetPresetFileName(MyConst.PresetTypes.xmlStaticPresets)
                    isStatic = True
                Case MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
                    isDynamic = True
            End Select
        Else
            isEmpty = True
            PresetFileName = MyConst.GetPresetFileName(MyConst.PresetTypes.xmlUserPresets)
        End If
        Dim xmlsw As IO.StreamReader = New IO.FileInfo(PresetFileName).OpenText
        xmlDoc.LoadXml(xmlsw.ReadToEnd)
        xmlsw.Close()
        xmlsw.Dispose()
        ' The file must already contain a Presets element; otherwise DirectCast gives Nothing and
        ' AppendChild throws.
        Dim docParent As XmlElement = DirectCast(xmlDoc.SelectSingleNode("//Presets"), XmlElement)
        Dim PresetNodes As XmlElement = _
             DirectCast(docParent.AppendChild(xmlDoc.CreateElement("Preset")), XmlElement)
        PresetNodes.SetAttribute("name", PresetName)

        'Main Preset Items
        For Each pn As String In {"Video", "Audio", "WPD", "Settings"}
            ' Child elements are created in the order Video, Audio, WPD, Settings. Only controls
            ' directly in each collection are visited, not those nested inside panels or group
            ' boxes.
            Dim TabPageNameNode As XmlElement = DirectCast(PresetNodes.AppendChild(xmlDoc.CreateElement(pn)), XmlElement)
            Dim ctrl As New ArrayList
            Select Case pn
                Case "Audio" : ctrl.AddRange(tpAudioCtrls.Controls)
                Case "Video" : ctrl.AddRange(tpVideoCtrls.Controls)
                Case "WPD" : ctrl.AddRange(WpdControls)
                Case "Settings" : ctrl.AddRange(tpSettingsCtrls.Controls)
            End Select

            For Each DesiredCtrl As Control In ctrl
                'Assure only ComboBoxes, TextBoxes, RadioButtons and CheckBoxes are processed.
                If TypeOf DesiredCtrl Is ComboBox OrElse TypeOf DesiredCtrl Is TextBox OrElse _
                    TypeOf DesiredCtrl Is RadioButton OrElse TypeOf DesiredCtrl Is CheckBox Then
                    ' Each element is named after the control's type (ComboBox, TextBox,
                    ' RadioButton or CheckBox) and carries the control name as its name attribute.
                    Dim ctrlNode As XmlElement = DirectCast(TabPageNameNode.AppendChild(xmlDoc.CreateElement(DesiredCtrl.GetType.Name)), XmlElement)
                    ctrlNode.SetAttribute("name", DesiredCtrl.Name)
                    ' Select Case compares Enabled with the Boolean (EnabledLast = True), which is
                    ' True, so every enabled control takes the second branch. Disabled controls
                    ' store "ControlOff". Check boxes and radio buttons store "True" or "False",
                    ' and combo and text boxes store their Text.
                    Select Case DesiredCtrl.Enabled
                        Case False
                            ctrlNode.InnerText = "ControlOff"
                        Case EnabledLast = True
                            If TypeOf DesiredCtrl Is CheckBox Then
                                Dim ckb As CheckBox = DirectCast(DesiredCtrl, CheckBox)
                                ctrlNode.InnerText = ckb.Checked.ToString
                            ElseIf TypeOf DesiredCtrl Is RadioButton Then
                                Dim rdb As RadioButton = DirectCast(DesiredCtrl, RadioButton)
                                ctrlNode.InnerText = rdb.Checked.ToString
                            ElseIf TypeOf DesiredCtrl Is ComboBox Then
                                ctrlNode.InnerText = DesiredCtrl.Text
                            ElseIf TypeOf DesiredCtrl Is TextBox Then
                                ctrlNode.InnerText = DesiredCtrl.Text
                            End If
                    End Select
                End If
            Next
        Next

        ' When SaveToDisk is False the document exists only in memory, and the returned element
        ' belongs to that unsaved document.
        If SaveToDisk = True Then
            xmlDoc.Save(PresetFileName)
        End If

        Return PresetNodes

    End Function


#End Region
End Module
End Namespace
