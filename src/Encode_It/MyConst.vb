' Holds the constants and process-wide state that the rest of the encoder shares: preset file
' names, command-line switches, data-grid column headers, codec and container choices, and the
' currently active project, clip and job type. Because this is a Module, every field is a single
' shared instance. The field initializers run in textual order, so arrays that feed other
' initializers must stay above them. The properties at the end are plain accessors over private
' fields, except the job type, which is stored as text.
Namespace Encode_It
Module MyConst
    ''' <summary>
    ''' Preset file type enumeration.
    ''' </summary>
    Friend Enum PresetTypes As Byte
        ''' <summary>
        ''' Starts at 1 because GetPresetFileName passes the value straight to the 1-based Choose.
        ''' </summary>
        xmlStaticPresets = 1
        xmlUserPresets
    End Enum

    ''' <summary>
    ''' Zero-based so each value is the index of its switch in CLA_s and claLst, for example
    ''' claShowCPR = 3 gives "/ShowCPR". Adding or reordering members must be matched in CLA_s.
    ''' </summary>
    Friend Enum CLAs As Byte
        claRestore = 0
        claRestoreAll
        claShowAllCols
        claShowCPR
        claShowExOptions
        claShowJobType
    End Enum

    Friend Const CustomStr As String = "Custom Resolution"
    Friend Const ResNoChange As String = "No Change"

    ''' <summary>
    ''' Choose picks by 1-based position, so xmlStaticPresets (1) gives "Presets.kps" and
    ''' xmlUserPresets (2) gives "UserPresets.kps". Any other value, including 0, is out of range
    ''' and yields Nothing.
    ''' </summary>
    Friend Function GetPresetFileName(ByVal Preset As PresetTypes) As String
        Return Choose(Preset, "Presets.kps", "UserPresets.kps")
    End Function

    Friend Const dgClipNum As String = "Clip"
    Friend Const dgFullPath As String = "FullPath"
    Friend Const dgClipDurInSecs As String = "ClipDurInSecs"
    Friend Const dgJobType As String = "JobType"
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
    Friend Const dgComments As String = "Comments"
    Friend Const ZeroItemsFound As String = "Item could not be found!"

    Friend Const ControlOff As String = "ControlOff"
    Friend Const ControlOn As String = "ControlOn"

    ''' <summary>
    ''' Declared without New, so both stay Nothing until other code assigns a list.
    ''' </summary>
    Friend alStaticRW As Collections.ArrayList
    Friend alUserRW As Collections.ArrayList

    Friend Const ToolTxtTpName As String = "  Name: "
    Friend Const ToolTxtTpSrc As String = "Source: "

    ' Project extension.
    Friend Const fileExt As String = ".kdp"

    ' Template Scripts.
    Friend Const scriptTemplateFolder As String = "Scripts\"
    Friend Const fileConst As String = "%SourceFile%"
    Friend Const tmpDirName As String = "ktmp1"

    Friend Const CancelString As String = "Process was cancelled by user."

    ' Version info.
    Friend Const fVersionStr As String = "<FileVersion="

    Friend Const sameQuality As String = "Same Quality"
    Friend Const OneToOneCopy As String = "1:1 Copy"

    ''' <summary>
    ''' Created empty when the module initializes, so callers can add to it without a null check.
    ''' </summary>
    Friend flist As New Generic.List(Of String)

    ''' <summary>
    ''' Must stay declared before claLst. Its initializer copies this array, and field initializers
    ''' run in textual order.
    ''' </summary>
    Private CLA_s() As String = {"/Restore", "/RestoreAll", "/ShowAll", "/ShowCPR", "/ShowExtraOptions", "/ShowJobType"}
    Friend claLst As New Generic.List(Of String)(CLA_s)

    Friend fileList As New Generic.List(Of String)

    ' Form_Load's initializes this var.
    Friend hiddenColsStr As String = String.Empty

    Friend Const ColText As String = "HiddenCol"

    ' Raised when all objects are removed from ArrayLists.
    Friend Const CancelEvent As String = "CancelEvent"

    Friend exceptionHolder As Exception

    ''' <summary>
    ''' The codec names are split by family, so MPEG-2 and MPEG-1 go with the "mpg" container list
    ''' and MPEG-4 goes with mpeg4Formats.
    ''' </summary>
    Friend mpgCodecs() As String = {"MPEG-2", "MPEG-1"}
    Friend mp4Codecs() As String = {"MPEG-4"}

    ''' <summary>
    ''' Index 0 in both format arrays is a prompt rather than an extension, so a real format starts
    ''' at index 1.
    ''' </summary>
    Friend mpeg4Formats() As String = {"<Select Format>", "mp4", "avi", "mov", "svi", "3gp"}
    Friend mpeg2Formats() As String = {"<Select Format>", "mpg"}

    ' Array holding Datagrid column names.
    Friend dgColumns() As String = {dgClipNum, dgFullPath, dgClipDurInSecs,
                             dgJobType, dgFileName, dgDUR, dgCropPadSize,
                             dgResolution, dgAR, dgFPS, dg_vBR, dgGOP,
                             dgHiQ, dgDIL, dgTwoPass, dgCropPad, dgAudioCodec,
                             dgKHz, dg_aBR, dgCHs, dgEncode, dgAds, dgDemux,
                             dgExOptions, dgComments}

    ' Holds active project name.
    Private getActiveProjectName As String

    ' Hold clipnum.
    Private getActiveClipNum As Integer

    ' Active clip name.
    Private getActiveClipName As String

    ' Job type of active clip.
    Private getAciveJobType As String

    Private getTsmi As System.Windows.Forms.ToolStripMenuItem

    Public Property ActivePrjTsmi() As System.Windows.Forms.ToolStripMenuItem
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

    ''' <summary>
    ''' The job type is kept as the text of its byte value. Setting a job type whose byte is 2
    ''' stores "2", and the getter turns it back with CByte("2"), which is 2, then to the enum.
    ''' </summary>
    Public Property ActiveJobType() As Modules.frameJobType
        Get
            Return CByte(getAciveJobType)
        End Get
        Set(ByVal value As Modules.frameJobType)
            getAciveJobType = CByte(value)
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

End Module
End Namespace
