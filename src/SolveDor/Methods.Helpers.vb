Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports Encode_It.Data.KissData
Imports KissMethods.KissMethods

Namespace Encode_It
Public Module Methods

#Region "Class Level Declarations"

    Private Const startMask = "-("
    Private Const endMask = ")"
    Private OldFrameCount As Integer
    Private OldFPS As Integer
    Private OldSeconds As Double

    'Shell32 Declaration
    <Runtime.InteropServices.DllImport("Shell32.dll", CharSet:=Runtime.InteropServices.CharSet.Unicode)>
    Public Function SHChangeNotify(ByVal wEventID As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", CharSet:=Runtime.InteropServices.CharSet.Unicode)>
    Public Function SetForegroundWindow(ByVal hWnd As Integer) As Integer

    End Function

#End Region

    Private ReadOnly SystemDefaultTempDir As String = System.IO.Path.GetFullPath(Path.Combine(System.IO.Path.GetTempPath, "ktmp1"))
    Public UrlStackTracker As New List(Of String)
    Friend ReadOnly srcFileTypes As String() = New String() {".avs", ".mpg", ".vob", ".avi", _
                                                             ".ts", ".flv", ".mp4", ".cda"}
    Friend appendStr As String = "_New"

    Friend tPageB_NotShown As Boolean = True


#Region " Renaming Functions "

    Public Function uTubeDownloadEnabled() As Boolean
        Dim videoDwEmail As String = GetSetting(eSetting.YouTubeDownloadEmail).Value.ToLower
        Dim grcMemberEmail As String = My.Resources.OldEmail.ToLower
        Return videoDwEmail = grcMemberEmail
    End Function

#End Region

#Region " Base Conversion Functions "

    Friend Function SecsToSpanStr(ByVal SecondsIn As Double) As String
        If SecondsIn <= 0 Then Return "-"
        Dim s As String = TimeSpan.FromSeconds(Math.Truncate(SecondsIn)).ToString
        Dim ms As String = TimeSpan.FromSeconds(SecondsIn).Milliseconds.ToString("000")
        Return s & "." & Left(ms, 1)
    End Function

    Friend Function FontToString(ByVal fnt As Font) As String
        Return String.Format("Font: {0}, {1}, {2}", fnt.Name, fnt.Size.ToString, fnt.Style.ToString)
    End Function

    Public Function VideoString(ByVal Prefix As String _
                             , ByVal frameRate As String _
                             , ByVal AspectRatio As String _
                             , ByVal GopSize As String _
                             , ByVal DIL As String _
                             , ByVal HiQuality As String _
                             , ByVal TwoPass As String _
                             , ByVal vBitRate As String _
                             , ByVal FrameSize As String _
                             , ByVal Duration As String _
                             , ByVal Suffix As String _
                             ) As String
        Dim arguments As String()
        arguments = New String() {Prefix _
                  , frameRate, AspectRatio _
                  , GopSize _
                  , DIL, HiQuality _
                  , TwoPass _
                  , vBitRate, FrameSize _
                  , Duration _
                  , Suffix _
                  }
        videoString = ""
        For Each arg As String In arguments
            If arg = "" Then Continue For
            arg = arg.Trim
            arg = String.Format(" {0}", arg)
            videoString &= arg
        Next
        Return String.Format("{0} ", videoString)

    End Function

    Friend Function FileTypeOk(ByVal fileName As String, ByVal OkExts As String()) As Boolean
        Dim bool = False
        For Each ext As String In OkExts
            ext = ext.Replace("*", "")
            If Not fileName.ToLower.EndsWith(ext) Then Continue For
            bool = True
            Exit For
        Next
        Return bool
    End Function

    Friend Function ReplaceWithZero(ByVal inputStr As String) As Integer
        If Trim(inputStr) = "" Or Not IsNumeric(inputStr) Then Return 0
        Return CInt(inputStr)
    End Function

#End Region

#Region " String Functions "

    Friend Function strFileTypes(ByVal srcFileTypes As String()) As String
        '""*.VIdeo Files;*.mpg;*.vob;*.avi;*.ts;*.flv;*.mp4;*.cda"" 
        Dim formatedStr As String = String.Empty
        For Each st As String In srcFileTypes
            formatedStr &= st & ", "
        Next
        formatedStr = formatedStr.Remove(formatedStr.LastIndexOf(","), 1)
        Return formatedStr
    End Function

    Friend Function strToFrameCount() As Integer
        'frame=   21 fps= 19 q=31.0 Lsize=N/A time=0.83 bitrate= ..2kbits/s    
        Dim frameCountStr As String = getInfo(ConsoleData.ConsoleStr, _
        "frame=", "fps=")
        If IsNumeric(frameCountStr) Then
            OldFrameCount = CInt(frameCountStr)
            Return CInt(frameCountStr)
        Else
            Return OldFrameCount
        End If
    End Function

    Friend Function strToFPS() As Integer
        'frame=   21 fps= 19 q=31.0 Lsize=N/A time=0.83 bitrate= ..2kbits/s   
        Dim fpsStr As String = getInfo(ConsoleData.ConsoleStr, _
        "fps=", "q=")
        If IsNumeric(fpsStr) Then
            OldFPS = CInt(fpsStr)
            Return CInt(fpsStr)
        Else
            Return OldFPS
        End If
    End Function

    Friend Function strToSeconds() As Double
        'frame=   21 fps= 19 q=31.0 Lsize=N/A time=0.83 bitrate= ..2kbits/s    
        Dim secondsStr As String = getInfo(ConsoleData.ConsoleStr, _
        "time=", "bitrate=")
        If IsNumeric(secondsStr) Then
            OldSeconds = CDbl(secondsStr)
            Return CDbl(secondsStr)
        Else
            Return OldSeconds
        End If
    End Function

    Friend Function AspectRatioStrToDbl(ByVal AspectRatioAsString As String) As Double
        Dim aRatio As Double
        If Regex.IsMatch(AspectRatioAsString, "^\d+[:/]\d+$") Then
            Dim numerator As Double = CDbl(Regex.Match(AspectRatioAsString, "^\d*(?=[:/]\d*$)").Value)
            Dim denominator As Double = CDbl(Regex.Match(AspectRatioAsString, "(?<=^\d*[:/])\d*$").Value)
            aRatio = numerator / denominator
            Return aRatio
        End If
        Return 0
    End Function

    Friend Function addLine(ByVal lCount As Byte) As String
        If lCount = 0 Then Return ""
        Dim sInBetween As String = ""
        For ln As Integer = 0 To lCount
            sInBetween &= vbCrLf
        Next
        Return sInBetween
    End Function

    Friend Function aCodecString(ByVal friendlyName As String) As String
        Dim acString As String
        Select Case friendlyName.ToUpper
            Case "MP3"
                acString = "libmp3lame"
            Case "MP2"
                acString = "mp2"
            Case "AAC"
                acString = "libfaac"
            Case "AC3"
                acString = "ac3"
            Case "WAV"
                acString = "pcm_s16le"
            Case Else
                acString = ""
        End Select
        acString = String.Format(" -acodec {0} ", acString)
        Return acString.ToLower
    End Function

    Friend Function vCodecString(ByVal friendlyName As String) As String
        Dim vcString As String = "NA"
        Select Case friendlyName.ToUpper
            Case "MPEG2", "MPEG-2", "MPEG-II", "MPEGII"
                vcString = "mpeg2video"
            Case "MPEG4", "MPEG-4", "MPEG-VI", "MPEGVI"
                vcString = "mpeg4"
            Case "MPEG1", "MPEG-1", "MPEG-I", "MPEGI"
                vcString = "mpeg1video"
            Case Else
                vcString = friendlyName
        End Select
        Return String.Format(" -vcodec {0} ", vcString)
    End Function

    Friend Function avFormatString(ByVal friendlyName As String) As String
        Dim avString As String = "NA"
        Select Case friendlyName.ToLower
            Case "avi", "svi"
                avString = "avi"
            Case Else
                avString = friendlyName.ToLower
        End Select
        Return String.Format(" -f {0} ", avString)
    End Function

    Friend Function fmtByteToKiloBytes(ByVal fSize As Long) As String
        Dim S As String = ""

        If fSize >= 1000 Then
            S = (fSize / 1000).ToString("#,#") & " " & "KB"
        ElseIf fSize >= 1 Then
            S = fSize.ToString("#,#") & " " & "bytes"
        End If

        Return S
    End Function

#End Region

#Region " Font Functions "
    Friend Function GetScaledFontDlg(ByVal DefaultFont As Font) As Font
        Dim sf As Byte = Data.ImageScaleHolder.ImageScale
        Dim fntDialog As New FontDialog With {.Font = DefaultFont}
        fntDialog.ShowDialog()
        Dim scaledFont As New Font(fntDialog.Font.Name, Math.Round(fntDialog.Font.Size, 0) / sf, fntDialog.Font.Style, GraphicsUnit.Point)
        Return scaledFont
    End Function

    Friend Function GetFullSizeFont(ByVal ScaledFont As Font) As Font
        Dim sf As Byte = Data.ImageScaleHolder.ImageScale
        Dim fullSizeFont As New Font(ScaledFont.Name, Math.Round(ScaledFont.Size, 0) * sf, ScaledFont.Style, GraphicsUnit.Point)
        Return fullSizeFont
    End Function

    Friend Function GetScaledDnFont(ByVal FullSizeFont As Font) As Font
        Dim sf As Byte = Data.ImageScaleHolder.ImageScale
        Dim scaledFont As New Font(FullSizeFont.Name, Math.Round(FullSizeFont.Size, 0) / sf, FullSizeFont.Style, GraphicsUnit.Point)
        Return scaledFont
    End Function

#End Region

#Region " FileName Manipulation Functions "

    Friend Function addQuotes(ByVal strIn As String) As String
        Return """" & strIn & """"
    End Function

    Friend Function changeFileNameExt(ByVal fileIn As String, Optional ByVal NewExt As String = ".mpg") As String
        Dim filename = Path.GetFileNameWithoutExtension(fileIn)
        filename = filename & Methods.appendStr & NewExt
        Return filename
    End Function

    Friend Function changeFileExt(ByVal fileIn As String, ByVal NewExt As String) As String
        Dim fName As String = Path.GetFileNameWithoutExtension(fileIn)
        Dim dir As String = Path.GetDirectoryName(fileIn)
        fName = Path.GetFullPath(dir & "\" & fName & NewExt)
        Return fName
    End Function

#End Region

#Region " Console Output Sub Strings "
    Friend Function getInfo(ByVal searchStr As String, _
     ByVal startStr As String, ByVal endStr As String) As String

        Try
            Dim startIndex As Integer, _
                endIndex As Integer

            startIndex = searchStr.IndexOf(startStr)
            If startIndex < 0 Then Return "N\A"
            startIndex += startStr.Length
            endIndex = searchStr.IndexOf(endStr, startIndex)
            If endIndex < 0 Then Return "N\A"
            Dim value As String = _
                searchStr.Substring( _
                    startIndex, _
                    endIndex - startIndex).Trim
            Return value
        Catch ex As System.ArgumentOutOfRangeException
            Return "N\A"
        Catch ex As NullReferenceException
            Return "N\A"
        End Try

    End Function

    Friend Function getInfoS(ByVal searchStr As String, _
        ByVal startStr As String, ByVal endStr As String) As String

        Try
            Dim startIndex As Integer, _
                endIndex As Integer

            startIndex = searchStr.IndexOf(startStr)
            If startIndex < 0 Then Return ""
            startIndex += startStr.Length
            endIndex = searchStr.IndexOf(endStr, startIndex)
            If endIndex < 0 Then Return ""
            Dim value As String = _
                searchStr.Substring( _
                    startIndex, _
                    endIndex - startIndex).Trim
            Return value
        Catch ex As System.ArgumentOutOfRangeException
            Return ""
        Catch ex As NullReferenceException
            Return ""
        End Try

    End Function

#End Region

#Region " Testing Statements "

    Friend Function IsInLstOfStr(ByVal item As String, ByVal lst As List(Of String)) As Boolean
        item = item.ToLower
        For Each strItem As String In lst
            If item = strItem.ToLower Then Return True
        Next
        Return False
    End Function

    Friend Function IsInArrayLst(ByVal item As String, ByVal arrayLst As ArrayList) As Boolean
        item = Trim(item.ToLower)
        For Each obj As Object In arrayLst
            Dim s As String = obj
            If item = Trim(s.ToLower) Then Return True
        Next
        Return False
    End Function

    Friend Function IsInStringArray(ByVal item As String, ByVal stringArray As String()) As Boolean
        item = Trim(item.ToLower)
        For Each s As String In stringArray
            If item = Trim(s.ToLower) Then Return True
        Next
        Return False
    End Function

#End Region

#Region " Http Functions "

    Friend Function GetHttpFileName(ByVal uri As String) As String
        If uri.Length <= 0 OrElse Not uri.Contains("/") Then Return String.Empty
        Dim sIndex As Integer = uri.LastIndexOf("/") + 1
        Dim sLen As Integer = uri.Length - sIndex
        Return uri.Substring(sIndex, sLen)

    End Function

#End Region

#Region " In-Program Screenshot Functions "

    Friend Function GetTop(ByVal Rect_N_Cont As Rectangle()) As Integer
        Dim RectCont = Rect_N_Cont(1)
        Return RectCont.Top + 1
    End Function

    Friend Function GetLeft(ByVal Rect_N_Cont As Rectangle()) As Integer
        Dim RectCont = Rect_N_Cont(1)
        Return RectCont.Left + 1
    End Function

    Friend Function GetCenter(ByVal Rect_N_Cont As Rectangle()) As Integer
        Dim RectStr = Rect_N_Cont(0), _
            RectCont = Rect_N_Cont(1), _
            center As Integer
        center = RectCont.Width / 2 - RectStr.Width / 2 + RectCont.Left
        Return center
    End Function

    Friend Function GetMiddle(ByVal Rect_N_Cont As Rectangle()) As Integer
        Dim RectStr = Rect_N_Cont(0), _
            RectCont = Rect_N_Cont(1), _
            middle As Integer
        middle = RectCont.Height / 2 - RectStr.Height / 2 + RectCont.Top
        Return middle
    End Function

    Friend Function GetBottom(ByVal Rect_N_Cont As Rectangle()) As Integer
        Dim RectStr = Rect_N_Cont(0), _
            RectCont = Rect_N_Cont(1), _
            bottom As Integer
        bottom = RectCont.Bottom - RectStr.Height
        Return bottom - 1
    End Function

    Friend Function GetRight(ByVal Rect_N_Cont As Rectangle()) As Integer
        Dim RectStr = Rect_N_Cont(0), _
            RectCont = Rect_N_Cont(1), _
            right As Integer
        right = RectCont.Right - RectStr.Width
        Return right - 1
    End Function

    Friend Function UpScalePoint(ByVal pt As Point) As Point
        Dim sf As Byte = Data.ImageScaleHolder.ImageScale
        Dim rPoint As New Point(pt.X * sf, pt.Y * sf)
        Return rPoint
    End Function

    Friend Function GetMyRectange(ByVal vLocation As Point, ByVal rSize As Size) As Rectangle
        Dim vPoint As Point = vLocation
        Dim rImgSize As New Size(rSize.Width - 3, rSize.Height)
        Dim r As New Rectangle(vPoint, rImgSize)
        Return r
    End Function

#End Region

#Region " DataGrid Functions "

    '- datagrid renaming functions -------------------------------
    Friend Function DG1_CellValueExists(ByVal fnameIn As String, _
                                        ByVal ColName As String, _
                                        Optional ByVal dg1Rows As DataGridViewRowCollection = Nothing, _
                                        Optional ByVal TSMIs As ToolStripItemCollection = Nothing) As Boolean

        Dim fileNamesLst As New List(Of String)
        If IsNothing(dg1Rows) Then
            For Each itm As ToolStripMenuItem In TSMIs
                fileNamesLst.Add(itm.Text)
            Next
        ElseIf IsNothing(TSMIs) Then
            For Each row As DataGridViewRow In dg1Rows
                fileNamesLst.Add(row.Cells(ColName).Value.ToString)
            Next
        End If


        If IsInLstOfStr(fnameIn, fileNamesLst) Then Return True
        Return False
    End Function

    Friend Sub renumberRows(ByVal myDG As DataGridView)
        For rowNum As Integer = 0 To myDG.Rows.Count - 1
            myDG.Rows(rowNum).Cells("Clip").Value = rowNum + 1
        Next
    End Sub

#End Region

#Region " Em-Dash Proofing Functions "

    Friend Function getNewName(ByVal CellValue As String, _
        Optional ByVal dgRows As DataGridViewRowCollection = Nothing, _
        Optional ByVal TSMIs As ToolStripItemCollection = Nothing) As String

        If IsNothing(dgRows) Then
            While DG1_CellValueExists(CellValue, "Filename", Nothing, TSMIs)
                CellValue = incFileName(CellValue)
            End While
        ElseIf IsNothing(TSMIs) Then
            While DG1_CellValueExists(CellValue, "Filename", dgRows)
                CellValue = incFileName(CellValue)
            End While
        End If
        Return CellValue
    End Function

    Private Function incFileName(ByVal fname As String) As String
        Dim maskNum As Integer
        Try
            Integer.TryParse(getInfo(fname, startMask, endMask), maskNum)
            maskNum += 1
            fname = removeMask(fname)
            Return fname & startMask & maskNum & endMask
        Catch ex As Exception
            Return fname & "-" & "(1)"
        End Try
    End Function

    Private Function removeMask(ByVal fname As String) As String
        Dim maskNum As String = getInfo(fname, startMask, endMask)
        Dim mask As String = getMask(fname)
        If maskFound(fname) Then
            fname = fname.Replace(mask, "")
        Else
            fname = fname
        End If
        Return fname
    End Function

    Private Function getMask(ByVal fname As String) As String
        Dim maskNum As String = getInfo(fname, startMask, endMask)
        Return startMask & maskNum & endMask
    End Function

    Private Function maskFound(ByVal fname As String) As Boolean
        Try
            Dim maskNum As String = getInfo(fname, startMask, endMask)
            If IsNumeric(maskNum) Then Return True
            Throw New Exception("No Mask Found")

        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region " Instance Properties and Variables "

    Friend Function IsEvenNumber(ByVal NumberIn As Double) As Boolean
        Return Not IsOddNumber(NumberIn)
    End Function

    Friend Function IsOddNumber(ByVal NumberIn As Double) As Boolean
        Dim remainder As Double = NumberIn Mod 2
        If remainder = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region " Click Events "
    Friend Sub btnDonationClicked(ByVal e As MouseButtons)
        If e = MouseButtons.Left Then
            My.Computer.Audio.Play(My.Resources.MouseClick, AudioPlayMode.Background)
            ProcessStarter(My.Resources.Website)
        End If
    End Sub

#End Region

#Region " Dirs, Files, Processes, Logging, Deletion Functions "

    ''' <summary>A wrapper on Process.Start that handles the Win32Exception.</summary>
    ''' <param name="filename">Name of the file to be started as a process.</param>
    ''' <returns>Returns the result of Process.Start, however, returns Nothing (Null) if the file is not found.</returns>
    Friend Function ProcessStarter(ByVal filename As String) As Process
        Try
            Return Process.Start(filename)
        Catch ex As System.ComponentModel.Win32Exception
            MsgBox(ex.Message)
            ErrorLogger(ex)
            Return Nothing
        End Try
    End Function

    Friend Function ProcessStarter(ByVal filename As String, ByVal arguments As String) As Process
        Try
            Return Process.Start(filename, arguments)
        Catch ex As System.ComponentModel.Win32Exception
            MsgBox(ex.Message)
            ErrorLogger(ex)
            Return Nothing
        End Try
    End Function

    Friend Sub ErrorLogger(ByVal ex As Exception, Optional ByVal ExtraInfo As String = "")
        Dim repeat As String = ""
        Do
            Try
                My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\ErrorLog.log", repeat & Now.ToShortDateString & " " & Now.ToLongTimeString & " - @" & ex.TargetSite.Name & " - " & ex.GetType.FullName & " - " & ex.Message & " - " & ExtraInfo & vbNewLine, True)
            Catch exp As Exception
                If repeat <> "" Then Exit Do
                repeat = "Retry-"
                Continue Do
            End Try
            Exit Do
        Loop
    End Sub

    Public Function EnginesDir() As String
        Return Path.Combine(CurDir(), "Engines")
    End Function

    Public Function EnginesDir(ByVal filename As String) As String
        Return Path.Combine(EnginesDir(), filename)
    End Function

    Public Function CurDir() As String
        Return My.Application.Info.DirectoryPath
    End Function

    Public Function CurDir(ByVal filename As String) As String
        Return Path.Combine(CurDir(), Path.GetFileName(filename))
    End Function

    Friend Function WrtProjIcon2Disk() As String
        Try
            Dim ico As New FileInfo(Path.Combine(CurDir(), "ProjectIcon.ico"))
            If Not ico.Exists Then
                Using myIco = My.Resources.ProjectIcon
                    Using sw As New StreamWriter(ico.FullName)
                        myIco.Save(sw.BaseStream)
                    End Using
                End Using
            End If
            Return ico.FullName
        Catch ex As Exception
            ErrorLogger(ex)
            Return ""
        End Try
    End Function

    Friend Sub WriteFile(ByVal fullPath As String, ByVal text As String)
        Try
            My.Computer.FileSystem.WriteAllText(fullPath, text.Trim, False)
        Catch ex As Exception
            ErrorLogger(ex)
        End Try
    End Sub

    Friend Sub WriteToAppDir(ByVal filename As String, ByVal text As String)
        Try
            My.Computer.FileSystem.WriteAllText(Path.Combine(CurDir(), Path.GetFileName(filename)), text.Trim, False)
        Catch ex As Exception
            ErrorLogger(ex)
        End Try
    End Sub

    Friend Function ReadFile(ByVal fullPath As String) As String
        Try
            Using sr As StreamReader = File.OpenText(fullPath)
                Return sr.ReadToEnd.Trim
            End Using
        Catch ex As Exception
            ErrorLogger(ex)
            Return ""
        End Try
    End Function

    Friend Sub RefreshDeskTop()
        ' Mono has no Shell32.dll and no Explorer to tell, so there the refresh is skipped.
        Try
            SHChangeNotify(&H8000000, 0, 0, 0)
        Catch ex As DllNotFoundException
        End Try
    End Sub

    Friend Sub ShowInExplorer(ByVal ipath As String)
        ' Combine the base folder with your specific folder....
        Dim explorerPath As String = Path.Combine(System.Environment.GetEnvironmentVariable("windir"), "explorer.exe")

        Dim args As String = "/select," & ipath

        ProcessStarter(explorerPath, args)

    End Sub

#End Region

#Region " KeyPress/Key Filtering "

    Friend Sub SupressInvalidFilenameKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            Dim invalidChars As New List(Of Char)
            invalidChars.AddRange(Path.GetInvalidFileNameChars)

            If invalidChars.Contains(e.KeyChar) Then
                e.Handled = True
                Beep()
            End If
        End If
    End Sub

    Friend Sub SupressInvalidFilePathKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            Dim invalidChars As New List(Of Char)
            invalidChars.AddRange(Path.GetInvalidPathChars)

            If invalidChars.Contains(e.KeyChar) Then
                e.Handled = True
                Beep()
            End If
        End If
    End Sub

    Friend Sub SupressKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim charsToNotAllow As Char() = {" ", "~", "`", "!", _
                                        "@", "#", "$", "%", "*", "|", "^", "&", _
                                    "*", "(", ")", "-", "+", "=", "{", "}", "|", "[", "]", "\", ";", _
                                    """", ":", "'", "<", ">", "?", ",", ".", "/", "*"}

        If e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            Dim invalidChars As New List(Of Char)
            invalidChars.AddRange(charsToNotAllow)

            If invalidChars.Contains(e.KeyChar) Then
                e.Handled = True
                Beep()
            End If
        End If
    End Sub

#End Region

#Region " DataGrid Applications "

    Friend Function GetColData(ByVal colName As String, ByVal rowData As String) As String
        ' A name missing from the text, as in an empty or foreign project file, gives "".
        If rowData.IndexOf(colName) < 0 Then Return ""
        Dim startIndex = rowData.IndexOf(colName) + colName.Length
        Dim endIndex = rowData.IndexOf(">", startIndex)
        Dim value As String = _
          rowData.Substring(startIndex, endIndex - startIndex)
        Return value
    End Function

#End Region

#Region " Directories "

    Friend Function IsSomething(ByVal Obj As Object) As Boolean
        Return Not IsNothing(Obj)
    End Function

    Friend ReadOnly Property GetTempDirectory(ByVal DirectoryType As TempDirType, Optional ByVal CreateTemp As Boolean = False) As String
        Get
            Dim tmpDir As String = ""
            Select Case DirectoryType
                Case TempDirType.UserDefined
                    Dim d As String = My.Settings.sDefaultTempPath
                    If d = "" Or IsNothing(d) Then
                        tmpDir = SystemDefaultTempDir
                    Else
                        tmpDir = d
                    End If
                Case TempDirType.SystemDefault
                    tmpDir = SystemDefaultTempDir
            End Select
            If CreateTemp AndAlso Not Directory.Exists(tmpDir) Then Directory.CreateDirectory(tmpDir)
            Return tmpDir
        End Get
    End Property

    Friend Function AppendDirectory(ByVal DirectoryPrefix As String, ByVal DirectorySuffix As String) As String
        Dim lastDir As String = Path.GetFileName(DirectoryPrefix)
        If lastDir <> DirectorySuffix Then
            DirectoryPrefix = Path.Combine(DirectoryPrefix, DirectorySuffix)
        End If
        Return DirectoryPrefix
    End Function

    Public Function GetParentDir(filePath As String, levels As Integer) As String
        If levels >= 1 Then
            For i = 1 To levels
                filePath = Path.GetDirectoryName(filePath)
            Next
        End If
        Return filePath
    End Function

#End Region

#Region " Get Column Tooltip Path "
    Friend Function GetColToolTips(ByVal ColumnName As String) As String

        Dim ToolTip As String = Nothing

        Select Case ColumnName
            Case "AR"
                ToolTip = "Aspect Ratio"
            Case "FPS"
                ToolTip = "Frame Rate "
            Case "DUR"
                ToolTip = "Clip duration (i.e. 30 to encode first 30 seconds of clip only."
            Case "BR(v)"
                ToolTip = "Video Bit Rate or Constant Quality Setting"
            Case "GOP"
                ToolTip = "Group of Pictures Size"
            Case "Hi-Q"
                ToolTip = "High Quality"
            Case "DIL"
                ToolTip = "Deinterlace"
            Case "2-Pass"
                ToolTip = "2-Pass Encoding"
            Case " - | +"
                ToolTip = "Crop | Pad"
            Case "Codec"
                ToolTip = "Audio Codec Setting"
            Case "BR(a)"
                ToolTip = "Audio Bit Rate"
            Case "CHs"
                ToolTip = "Audio Channels"
            Case "Encode"
                ToolTip = "Re-Encode Clip"
            Case "- Ad(s)"
                ToolTip = "Scan clip for Ads"
            Case "Demux"
                ToolTip = "Demutiplex clip"
            Case "KHz"
                ToolTip = "Audio Sampling Frequency"
            Case Else
                ToolTip = ColumnName
        End Select

        Return ToolTip

    End Function

#End Region

#Region ""

    Friend Sub FadePainter(ByVal frm As Control, _
    ByVal e As System.Windows.Forms.PaintEventArgs, _
    ByVal TopAndBottom As Color(), ByVal Mode As Drawing2D.LinearGradientMode)

        Dim MyG As Graphics = e.Graphics, _
            r As New Rectangle(New Point(0, 0), frm.Size)
        Using brush As New LinearGradientBrush(r, TopAndBottom(0), TopAndBottom(1), Mode)
            MyG.FillRectangle(brush, frm.ClientRectangle)
        End Using

    End Sub

#End Region

#Region " Hide Diagnostic Cols"

    Friend Function SavedHiddenColsLst(Optional ByVal GetFromMemory As Boolean = False) As List(Of String)
        Dim hiddenColsRaw As String
        Dim hiddenColsList As New List(Of String)

        If GetFromMemory Then
            hiddenColsRaw = MyConst.hiddenColsStr
        Else
            hiddenColsRaw = My.Settings.sHiddenCols
        End If

        For i = 1 To 255
            Dim col As String = getInfo(hiddenColsRaw, "HiddenCol" & i & ":=", "±")
            If Array.IndexOf(MyConst.dgColumns, col) < 0 Then Exit For
            hiddenColsList.Add(col)
        Next

        Return hiddenColsList

    End Function

    Friend Function DiagnosticColsLst() As List(Of String)
        Dim showAllSwitch As String, _
            showCprSwitch As String, _
            showJobTypeSwitch As String, _
            showExtraOptionsSwitch As String

        Dim hiddenColsList As New List(Of String)
        Dim argsList As New ArrayList(My.Application.CommandLineArgs)

        Dim defaultHiddenCols As String() = {"CropPadSize", "FullPath", "JobType", "ClipDurInSecs", "Options"}

        hiddenColsList = New List(Of String)(defaultHiddenCols)

        showAllSwitch = MyConst.CommandLnLst(MyConst.CommandLnItems.ClaShowAllCols)
        showCprSwitch = MyConst.CommandLnLst(MyConst.CommandLnItems.ClaShowCPR)
        showExtraOptionsSwitch = MyConst.CommandLnLst(MyConst.CommandLnItems.ClaShowExOptions)
        showJobTypeSwitch = MyConst.CommandLnLst(MyConst.CommandLnItems.ClaShowJobType)

        If argsList.Contains(showAllSwitch) Then
            UpdateTitle(showAllSwitch)
            hiddenColsList.Clear()
            Return hiddenColsList
        End If

        If argsList.Contains(showCprSwitch) Then
            UpdateTitle(showCprSwitch)
            hiddenColsList.Remove("CropPadSize")
        End If

        If argsList.Contains(showExtraOptionsSwitch) Then
            UpdateTitle(showExtraOptionsSwitch)
            hiddenColsList.Remove("Options")
        End If

        If argsList.Contains(showJobTypeSwitch) Then
            UpdateTitle(showJobTypeSwitch)
            hiddenColsList.Remove("JobType")
        End If

        Return hiddenColsList
    End Function

    Private Sub UpdateTitle(ByVal args As String)
        With MainFrm
            .Text = String.Format("{0} - {1}", AppInfo.Name, args)
        End With
    End Sub

    Friend Sub HideDiagnosticCols(ByVal dgCols As DataGridViewColumnCollection)
        For Each strHeaderText As String In DiagnosticColsLst()
            If strHeaderText <> "Filename" Then
                dgCols(strHeaderText).Visible = False
            End If

        Next
    End Sub

#End Region

#Region " Main Form Menu Controls "

    '================================================================
    Friend Sub CheckedMenuItem(ByVal item As ToolStripItem)
        Dim tsmi As ToolStripMenuItem = MainFrm.tsmiProjects
        Dim itm As ToolStripMenuItem
        For Each itm In tsmi.DropDownItems
            If item.Equals(itm) Then
                itm.Checked = True
                MyConst.ActiveProjectName = itm.Text
                MyConst.ActivePrjTsmi = itm
            Else
                itm.Checked = False
            End If

        Next
    End Sub

#End Region

#Region " Temp Directory Managment "

    Friend Sub ClearDirectory(ByVal dir As String)
        With My.Computer.FileSystem
            If Directory.Exists(dir) Then
                Try
                    Dim extFltr As String() = New String() {"*.*"}

                    For Each dr As String In .GetDirectories(dir, FileIO.SearchOption.SearchTopLevelOnly, extFltr)
                        .DeleteDirectory(dr, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                    Next

                    For Each fil As String In .GetFiles(dir, FileIO.SearchOption.SearchTopLevelOnly, extFltr)
                        .DeleteFile(fil, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ErrorLogger(ex)
                End Try
            End If
        End With
    End Sub

#End Region

#Region " Load, Resize, Click Events "

    Friend Sub SetDgvSize(ByVal DGV As DataGridView)
        Dim grpOutPtSz As System.Drawing.Size = MainFrm.grpOutput.Size
        Dim DG1Size As New Size(grpOutPtSz.Width - 39, grpOutPtSz.Height - 68)
        DGV.Size = DG1Size
    End Sub

    Friend Sub ProjectItemClicked(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs)
        '    '=======================================================================
        '    '                DO NOT EDIT THIS CODE
        '    '=======================================================================

        Dim tsmi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' Obtain and process Element Reference
        Dim dg As DataGridView = DirectCast(tsmi.Tag, DataGridView)
        'Set current DataGrid
        Dim grpOutput As GroupBox = MainFrm.grpOutput
        Dim deleteProject As ToolStripButton = MainFrm.tsBtnSaveJob, _
        RemovePrj As ToolStripButton = MainFrm.tsBtnRemovePrj

        For Each ctrl As Control In grpOutput.Controls.Cast(Of Control).ToArray
            If TypeOf ctrl Is DataGridView Then grpOutput.Controls.Remove(ctrl)
        Next
        ' Update ActivePrjTsmi Based on given 'sender'
        CheckedMenuItem(tsmi)
        grpOutput.Controls.Add(dg)
        Dim itmCount As Integer = DirectCast(tsmi.OwnerItem, ToolStripMenuItem).DropDownItems.Count
        Select Case itmCount
            Case Is <= 1 : RemovePrj.Enabled = False
            Case Is >= 2 : RemovePrj.Enabled = True
        End Select

        Dim dgCount As Integer = dg.Rows.Count
        Select Case dgCount
            Case Is <= 0 : deleteProject.Enabled = False
            Case Else : deleteProject.Enabled = True
        End Select

    End Sub

    Friend Sub DG1_RowAdded(ByVal sender As Object, ByVal e As DataGridViewRowsAddedEventArgs)

        Dim dg As DataGridView = sender
        Dim gridShown As Boolean = Not IsNothing(dg.Parent)
        If dg.Tag Is "CancelEvent" Then Exit Sub 'Do nothing
        Dim rowIndex As Integer = e.RowIndex

        If gridShown Then
            GoToLastRow(dg, rowIndex)
            MainFrm.tsBtnSaveJob.Enabled = True
        End If

        dg.Item("Clip", rowIndex).Tag = "CancelEvent"
        dg.Item("Comments", rowIndex).Tag = "CancelEvent"
        '====================================================================================

        Select Case CType(CByte(dg.Item("JobType", rowIndex).Value.ToString), Methods.frameJobType)

            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                For Each col As String In New String() {"Resolution", "AR", "FPS", "DUR"}
                    dg.Item(col, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.E_MPEG2
                For Each col As String In New String() {"Encode", "- Ad(s)", "Demux", "DUR"}
                    dg.Item(col, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.F_MPEG4
                For Each col As String In New String() {"Encode", "- Ad(s)", "Demux", "DIL", "GOP", "AR", "DUR"}
                    dg.Item(col, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.J_FLV, frameJobType.N_GIF
                For Each col As String In New String() {"Encode", "- Ad(s)", "Demux", "Codec", "DIL", "GOP", "AR", "2-Pass", "Hi-Q", "DUR"}
                    dg.Item(col, rowIndex).Tag = "CancelEvent"
                Next
            Case frameJobType.O_MP3, frameJobType.P_AAC
                For Each col As String In New String() {"Encode", "- Ad(s)", "FPS", "Demux", _
                                                        " - | +", "Hi-Q", "Resolution", "DIL", _
                                                        "GOP", "AR", "2-Pass", "DUR"}
                    Dim cell As DataGridViewCell = dg.Item(col, rowIndex)
                    cell.Tag = "CancelEvent"
                    If TypeOf cell Is DataGridViewTextBoxCell AndAlso _
                    cell.OwningColumn.Name <> "DUR" Then
                        cell.Value = "-"
                    End If
                Next
            Case frameJobType.Q_Demutiplex 'demux
                For Each cell As DataGridViewCell In dg.Rows(rowIndex).Cells
                    If cell.OwningColumn.Name <> "Filename" Then
                        cell.Tag = "CancelEvent"
                    End If
                Next
            Case Else
                For Each col As String In New String() {"Encode", "- Ad(s)", "Demux", "GOP", "AR", "DUR"}
                    dg.Item(col, rowIndex).Tag = "CancelEvent"
                Next
        End Select

        If gridShown AndAlso _
            MainFrm.tsmiProjects.DropDownItems.Count = 0 Then

            Dim prjEvents As New KissProject
            MainFrm.grpOutput.Controls.Add(dg)
            dg.Show()
        End If

    End Sub

    Friend Sub GoToLastRow(ByVal DG1 As DataGridView, Optional ByVal RowNumber As Integer = -1)
        Dim vis As Boolean
        Dim rowNum As Integer
        If RowNumber >= 0 Then
            rowNum = RowNumber
        Else
            rowNum = DG1.Rows.Count - 1
        End If
        vis = DG1.Columns("Clip").Visible
        DG1.Columns("Clip").Visible = True
        DG1.CurrentCell = DG1.Rows(rowNum).Cells("Clip")
        DG1.Columns("Clip").Visible = vis
        DG1.Rows(rowNum).Selected = True
    End Sub

#End Region

#Region " Check, IsValid, FileTypeProcessor(General Use) "

    Private Function IsValidUrl(ByVal url As String) As Boolean
        If IsNothing(url) Then url = ""
        Dim ValidUrl As Boolean = False

        '-- look for the missing protocol && add it if needed
        If url.ToLower.StartsWith("www.") Then url = "http://" & url

        '-- now try to load it
        Dim r As HttpWebResponse = Nothing
        Try
            Dim req As HttpWebRequest = WebRequest.Create(url)
            r = req.GetResponse
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not r Is Nothing Then r.Close()
        End Try

    End Function

    Private Function TypeOfUrl(ByVal url As String) As LinkType
        url = url.ToLower

        If url.IndexOf(".youtube.com/watch", StringComparison.CurrentCultureIgnoreCase) > -1 OrElse _
           url.StartsWith("http://www.youtube.com") OrElse _
           url.StartsWith("http://youtube.com") OrElse _
           url.Contains(".googlevideo.com") OrElse _
           url.StartsWith("http://v22.lscache1.c.youtube.com") OrElse _
           url.Contains("youtube.com") Then
            Return LinkType.A_YouTube
        ElseIf Regex.IsMatch(url, "(\bhttp://|\bhttps://|\bftp://).*\..{1,}\/.*\..{1,}", RegexOptions.IgnoreCase) _
        AndAlso FileTypeOk(url, srcFileTypes) Then
            Return LinkType.C_RemoteFile
        Else
            Return LinkType.E_Unknown
        End If

    End Function

    Friend Function IsAvsScript(ByVal filename As String) As Boolean
        If IsLocalFile(filename) AndAlso Path.GetExtension(filename) = ".avs" Then Return True
    End Function

    Friend Function IsLocalFile(ByVal linkOrFileName As String) As Boolean
        Try
            Return File.Exists(linkOrFileName)
        Catch ex As Exception
            Return False
        End Try
    End Function
    Friend Function WhereIsThisFile(ByVal linkOrFileName As String) As LinkType
        If IsLocalFile(linkOrFileName) Then
            Return LinkType.D_LocalFile
        Else
            Select Case TypeOfUrl(linkOrFileName)
                Case LinkType.A_YouTube : Return LinkType.A_YouTube
                Case LinkType.B_Google : Return LinkType.B_Google
                Case LinkType.C_RemoteFile : Return LinkType.C_RemoteFile
                Case Else : Return LinkType.E_Unknown
            End Select
        End If
    End Function

    Friend Function ReplaceInvalidChars(ByVal PathIn As String) As String

        Dim illegalChars As Char() = Path.GetInvalidFileNameChars
        Dim chr As Char
        For Each chr In illegalChars
            If InStr(PathIn, chr) > 0 Then
                PathIn = Replace(PathIn, CStr(chr), "_")
            End If
        Next
        Return PathIn

    End Function

#End Region

#Region " User Mgr "

    Friend Sub ShowUserMgr(ByVal Parent As Form)

        Dim uMgr As New UserManager
        uMgr.StartPosition = FormStartPosition.CenterParent
        uMgr.ShowDialog(Parent)
    End Sub

#End Region

End Module
End Namespace
