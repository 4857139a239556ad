' Holds the names and state the whole application shares: the column names that key the job grid
' and its file format, the file markers and extensions, user messages, command-line switches, and
' the active project, clip and job type. Because these are module members, the program has one
' copy of each. A value set in one form is the value every other form later reads.
Namespace Encode_It
Module MyConst
    ''' <summary>
    ''' Each member's value is the index of its switch in _CommandLnItems, so ClaShowAllCols = 2
    ''' matches "/ShowAll".
    ''' </summary>
    Friend Enum CommandLnItems As Byte
        ClaRestore = 0
        ClaRestoreAll = 1
        ClaShowAllCols = 2
        ClaShowCPR = 3
        ClaShowExOptions = 4
        ClaShowJobType = 5
        ClaEnableVideoDownload = 6
    End Enum

    Friend Const uTubeNormalStr = "Normal"
    Friend Const uTubeHiQualityStr = "High Def."
    Friend Const uTubeRawStr = "Raw Feed"
    Friend Const dbname = "pData.dto"
    Friend Const CustomStr = "Custom Resolution"
    Friend Const ResNoChange = "No Change"
    Friend Const dgClipNum As String = "Clip"
    Friend Const dgFullPath As String = "FullPath"
    Friend Const dgClipDurInSecs As String = "ClipDurInSecs"
    Friend Const dgJobType As String = "JobType"
    ''' <summary>
    ''' Loaded values in this column pass through getNewName, and its cells carry the Name/Source
    ''' tooltip.
    ''' </summary>
    Friend Const dgFileName As String = "Filename"
    Friend Const dgDUR As String = "DUR"
    Friend Const dgCropPadSize As String = "CropPadSize"
    Friend Const dgResolution As String = "Resolution"
    Friend Const dgAR As String = "AR"
    Friend Const dgFPS As String = "FPS"
    Friend Const dg_vBR As String = "BR(v)"
    Friend Const dgGOP As String = "GOP"
    Friend Const dgHiQ As String = "Hi-Q"
    Friend Const dgDIL As String = "DIL"
    Friend Const dgTwoPass As String = "2-Pass"
    Friend Const dgCropPad As String = " - | +"
    Friend Const dgAudioCodec As String = "Codec"
    Friend Const dgKHz As String = "KHz"
    Friend Const dg_aBR As String = "BR(a)"
    Friend Const dgCHs As String = "CHs"
    Friend Const dgEncode As String = "Encode"
    Friend Const dgAds As String = "- Ad(s)"
    Friend Const dgDemux As String = "Demux"
    Friend Const dgExOptions As String = "Options"
    ''' <summary>
    ''' Cells in this column are neither written to nor read from job files.
    ''' </summary>
    Friend Const dgComments As String = "Comments"
    Friend Const ZeroItemsFound = "Item could not be found!"
    Friend Const ControlOff As String = "ControlOff"
    Friend Const ControlOn As String = "ControlOn"
    Friend Const ftpPrivate As String = "ftp://download.videohelp.com/private_html"
    Friend Const ftpPublic As String = "ftp://download.videohelp.com/public_html"
    Friend Const ftpUser As String = "<FTP_USER>"
    Friend Const ftpPass As String = "<FTP_PASSWORD>"
    Friend alStaticRW As ArrayList
    Friend alUserRW As ArrayList
    ''' <summary>
    ''' Tooltip prefixes: "  Name: " precedes the file name on the first line and "Source: "
    ''' precedes the source on the second.
    ''' </summary>
    Friend Const ToolTxtTpName As String = "  Name: "
    Friend Const presetExt As String = ".kps"
    Friend Const ToolTxtTpSrc As String = "Source: "
    Friend Const fileExt As String = ".kdp"
    Friend Const scriptTemplateFolder As String = "Scripts\"
    Friend Const fileConst As String = "%SourceFile%"
    Friend Const tmpDirName As String = "ktmp1"
    Friend Const CancelString As String = "Process was cancelled by user."
    ''' <summary>
    ''' Opens the header line of a job file, which ends with the version and a closing "&gt;".
    ''' </summary>
    Friend Const fVersionStr = "<FileVersion="
    Friend Const sameQuality = "Same Quality"
    Friend Const OneToOneCopy = "1:1 Copy"

    Friend Const CancelEvent As String = "CancelEvent"
    ''' <summary>
    ''' The trailing "/" has no CommandLnItems member and sits at index 7, after the seven named
    ''' switches.
    ''' </summary>
    Dim _CommandLnItems As String() = {"/Restore", "/RestoreAll", "/ShowAll", "/ShowCPR", "/ShowExtraOptions", "/ShowJobType", "/EnableVideoDownload", "/"}
    ''' <summary>
    ''' Copies the switches into a list that keeps the same index order as CommandLnItems.
    ''' </summary>
    Friend CommandLnLst As List(Of String) = New List(Of String)(_CommandLnItems)
    Friend fileList As New List(Of String)
    Friend FormNotLoaded As Boolean = True
    Friend hiddenColsStr As String = String.Empty
    Private getActiveProjectName As String
    Private getActiveClipNum As Integer
    Private getActiveClipName As String
    Private getTsmi As ToolStripMenuItem
    Friend exceptionHolder As Exception

    ''' <summary>
    ''' Like the other Active properties, this is a plain get/set with no change notification, so
    ''' readers must fetch the current value themselves.
    ''' </summary>
    Public Property ActivePrjTsmi() As ToolStripMenuItem
        Get
            Return getTsmi
        End Get
        Set(ByVal value As System.Windows.Forms.ToolStripMenuItem)
            getTsmi = value
        End Set
    End Property

    Public Property ActiveProjectName() As String
        Get
            Return getActiveProjectName
        End Get
        Set(ByVal value As String)
            getActiveProjectName = value
        End Set
    End Property

    Public Property ActiveClipName() As String
        Get
            Return getActiveClipName
        End Get
        Set(ByVal value As String)
            getActiveClipName = value
        End Set
    End Property

    Public Property ActiveClipNum() As Integer
        Get
            Return getActiveClipNum
        End Get
        Set(ByVal value As Integer)
            getActiveClipNum = value
        End Set
    End Property
    Friend Const ColText As String = "HiddenCol"
    ''' <summary>
    ''' Twenty-five column names in grid order, with Comments last. FullPath is at index 1 and
    ''' Filename at index 4.
    ''' </summary>
    Friend dgColumns As String() = {dgClipNum, dgFullPath, dgClipDurInSecs, dgJobType, dgFileName, dgDUR, dgCropPadSize, dgResolution, dgAR, dgFPS, dg_vBR, dgGOP, dgHiQ, dgDIL, dgTwoPass, dgCropPad, dgAudioCodec, dgKHz, dg_aBR, dgCHs, dgEncode, dgAds, dgDemux, dgExOptions, dgComments}
    Friend mpgCodecs As String() = {"MPEG-2", "MPEG-1"}
    Friend mp4Codecs As String() = {"MPEG-4"}
    ''' <summary>
    ''' Index 0 of each format list holds the "&lt;Select Format&gt;" prompt, so the formats
    ''' themselves start at index 1.
    ''' </summary>
    Friend mpeg4Formats As String() = {"<Select Format>", "mp4", "avi", "mov", "svi", "3gp"}
    Friend mpeg2Formats As String() = {"<Select Format>", "mpg"}

    Friend DirLst As New List(Of String)

    ''' <summary>
    ''' Open ProcessViewer windows, so "Close All" can reach every one of them.
    ''' </summary>
    Friend pViewersFrms As New List(Of Form)

    ' Shown when the user cancels, or closes the main window, while jobs are running.
    Friend Function CancelMsg() As String
        Return "Jobs are still being processed." & vbNewLine & "Stop all running processes?"
    End Function

    ' Shown when rows are to be removed while jobs are running.
    Friend Const InProcessErrMsg As String = "Items cannot be removed while jobs are being processed."

    ' Job type of the active clip; the run sets it from the row's JobType cell.
    Private getActiveJobType As Methods.frameJobType

    Public Property ActiveJobType() As Methods.frameJobType
        Get
            Return getActiveJobType
        End Get
        Set(ByVal value As Methods.frameJobType)
            getActiveJobType = value
        End Set
    End Property


End Module
End Namespace
