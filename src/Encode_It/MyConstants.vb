' Holds the program-wide constants and shared state: the strings used as both key and header text
' for the job grid's columns, tooltip prefixes, the project file extension, the script and
' temporary folder names, fixed messages, the accepted command-line switches, and the active
' project and clip. The order of dgColumns sets the order in which MyDataGridViewCtrl adds grid
' columns. The order of CLA_s must match the CLAs enum, so both arrays have to change in step with
' the code that indexes them.
Namespace Encode_It
Module MyConstants
    Friend Const ResNoChange As String = "No Change"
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

    Friend Const ToolTxtTpName As String = "  Name: "
    Friend Const ToolTxtTpSrc As String = "Source: "

    Friend Const ColText As String = "HiddenCol"

    Friend Const fileExt As String = ".kdp"
    Friend Const scriptTemplateFolder As String = "Scripts\"

    Friend Const fileConst As String = "%SourceFile%"
    Friend Const tmpDirName As String = "ktmp1"
    Friend Const CancelString As String = "Process was cancelled by user."
    Friend Const fVersionStr As String = "<FileVersion="

    Friend Const sameQuality As String = "Same Quality"
    Friend Const CancelEvent As String = "CancelEvent"

    ''' <summary>
    ''' Each value is an index into claLst, for example claShowCPR = 3 selects "/ShowCPR", so the
    ''' members must stay in the same order as CLA_s.
    ''' </summary>
    Friend Enum CLAs As Byte
        claRestore = 0
        claRestoreAll
        claShowAllCols
        claShowCPR
        claShowExOptions
        claShowJobType
    End Enum

    Private CLA_s() As String = _
            {"/Restore", _
             "/RestoreAll", _
             "/ShowAll", _
             "/ShowCPR", _
             "/ShowExtraOptions", _
             "/ShowJobType"}
    ''' <summary>
    ''' The constructor copies the switch strings into a list so they can be searched with IndexOf
    ''' or Contains, and its positions line up with CLAs.
    ''' </summary>
    Friend claLst As New List(Of String)(CLA_s)

    Friend fileList As New List(Of String)
    Friend hiddenColsStr As String = String.Empty

    Private getActiveProjectName As String
    Private getActiveClipNum As Integer
    Private getActiveClipName As String
    Private getTsmi As ToolStripMenuItem
    Friend exceptionHolder As Exception

    ''' <summary>
    ''' These properties are plain wrappers over the private fields with no checks, so until set
    ''' they return Nothing, or 0 for ActiveClipNum.
    ''' </summary>
    Public Property ActivePrjTsmi() As ToolStripMenuItem
        Get
            Return getTsmi
        End Get
        Set(ByVal value As ToolStripMenuItem)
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

    ''' <summary>
    ''' MyDataGridViewCtrl adds one column per entry and addresses it as Columns(i), so the 25
    ''' entries map to indexes 0 to 24 and inserting one shifts every later index. The grid also
    ''' looks up "Filename" and "Comments" by literal name, and these must stay equal to dgFileName
    ''' and dgComments.
    ''' </summary>
    Friend dgColumns As String() = _
        {dgClipNum, dgFullPath, dgClipDurInSecs, dgJobType, _
         dgFileName, dgDUR, dgCropPadSize, dgResolution, _
         dgAR, dgFPS, dg_vBR, dgGOP, dgHiQ, dgDIL, _
         dgTwoPass, dgCropPad, dgAudioCodec, dgKHz, dg_aBR, _
         dgCHs, dgEncode, dgAds, dgDemux, dgExOptions, _
         dgComments}

End Module
End Namespace
