' Declares the state of a Windows Forms main window: menus, toolbar buttons, context menus,
' labels, a progress bar, a tab control, combo boxes, check boxes, buttons, four
' System.Timers.Timer fields, and private fields for paths, data-rate text, grid hit-test results
' and job state. The Partial modifier merges these declarations with any other declaration of
' MainFrm in the Encode_It namespace into one class, so code anywhere in that class can reach
' every member here. Nothing is assigned here, so each reference field starts as Nothing and each
' Boolean starts as False until the class's own code sets it.
#Region "Options"    
Option Strict On
Option Explicit On
Option Infer Off
#End Region

#Region "Imports"
Imports System
Imports System.IO.Path
Imports System.Threading
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Net.Mime.MediaTypeNames


#End Region

Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from anywhere in the assembly, and WithEvents lets
    ''' Handles clauses in the class bind to them; assigning a different object to one of these
    ''' fields moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents oFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewSrcFlderTSMnuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPlaySrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmi_Appearance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents dgcMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents dgMI_Remove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgcMI_Edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgMI_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgcMnuItmUni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cMenuFiles As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuickStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsBtnGo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBnSrcFldr As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMnuOpenFiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnSaveJob As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMI_OpenJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMI_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnFrmSize As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdDonate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsMI_ProcessPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrmSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_miTheme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_Define As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GUIForDvdauthorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDataWrtn As System.Windows.Forms.Label
    Friend WithEvents lblFileOut As System.Windows.Forms.Label
    Friend WithEvents lblDirectoryOut As System.Windows.Forms.Label
    Friend WithEvents lblProgramData As System.Windows.Forms.Label
    Friend WithEvents lblVideoData As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblAudioData As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Value outside the range from Minimum to Maximum throws ArgumentOutOfRangeException,
    ''' so any computed progress figure must be clamped before it is assigned.
    ''' </summary>
    Friend WithEvents PGB1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblClip As System.Windows.Forms.Label
    Friend WithEvents lblComSkipV As System.Windows.Forms.Label
    Friend WithEvents lblComSkipA As System.Windows.Forms.Label
    Friend WithEvents lblTimeLeft As System.Windows.Forms.Label
    ''' <summary>
    ''' grpStats is a GroupBox, but grpProcessing below is a Panel despite its prefix, so
    ''' grpProcessing has no caption border and has to be handled as a Panel.
    ''' </summary>
    Friend WithEvents grpStats As System.Windows.Forms.GroupBox
    Friend WithEvents tabCtrlSettings As System.Windows.Forms.TabControl
    Friend WithEvents cMnuPresets As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsMnuPresetAddNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuPresetDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuPresetSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBrowser As System.Windows.Forms.Label
    Friend WithEvents lblSelectedFile0 As System.Windows.Forms.Label
    Friend WithEvents lblSendTo As System.Windows.Forms.Label
    Friend WithEvents btnNewMtpFolder As System.Windows.Forms.Button
    Friend WithEvents btnMtpSetup As System.Windows.Forms.Button
    Friend WithEvents btnDeviceInfo As System.Windows.Forms.Button
    Friend WithEvents cmbDeviceList As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDevDir As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Radio buttons in the same container clear one another automatically, so rbMtp's Checked
    ''' state depends on any sibling radio buttons in its parent.
    ''' </summary>
    Friend WithEvents rbMtp As System.Windows.Forms.RadioButton
    Friend WithEvents ClearAllSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAddNewUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents mnuInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCheckUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPresetDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendToBin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelPerm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grpProcessing As System.Windows.Forms.Panel
    Friend WithEvents chkDemux As System.Windows.Forms.CheckBox
    Friend WithEvents chkReCode As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoveAd As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SendFeedbackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenShotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBtnSnapShot As System.Windows.Forms.ToolStripButton


    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so an Elapsed handler that updates labels or PGB1 must marshal the update to the UI
    ''' thread, for example through Invoke.
    ''' </summary>
    Friend WithEvents comskipProgressTimer As System.Timers.Timer
    Friend WithEvents durationProgresslTimer As System.Timers.Timer
    Friend WithEvents demuxProgressTimer As System.Timers.Timer
    Friend WithEvents encodeProgressTimer As System.Timers.Timer
#End Region

    ''' <summary>
    ''' DG1 is declared with Dim rather than WithEvents, so no Handles clause can bind to it; its
    ''' events can only be wired with AddHandler after a grid has been assigned to the field.
    ''' </summary>
    Dim DG1 As System.Windows.Forms.DataGridView
    Private PassVideoInfo As DvdAuthorFw
    ''' <summary>
    ''' Holds a reference to a grid row instead of an index, so the reference stays valid when rows
    ''' are sorted. If the row is removed from its grid, the field still holds it, so check the
    ''' row's DataGridView property before relying on it.
    ''' </summary>
    Dim Job As System.Windows.Forms.DataGridViewRow
    ''' <summary>
    ''' Data rates are kept as text, so any arithmetic on them needs an explicit parse under Option
    ''' Strict.
    ''' </summary>
    Private programDataRate As String
    Private AudioDataRate As String
    Private DemuxedVideoPath As String
    Private DemuxedAudioPath As String

    ''' <summary>
    ''' dgTestInfo comes from DataGridView.HitTest. Its RowIndex or ColumnIndex is -1 when the point
    ''' falls on a header or on empty space, so both must be checked before they are used to index a
    ''' cell.
    ''' </summary>
    Private dgCellClicked As DataGridViewCell
    Private dgTestInfo As System.Windows.Forms.DataGridView.HitTestInfo
    ''' <summary>
    ''' An array field that stays Nothing until assigned, so reading its Length before any
    ''' assignment throws; code that uses it must tell Nothing apart from an empty array.
    ''' </summary>
    Private listFiles() As String
    Private MovieOutputDir As String

    Private LstFileNames As MyListView
    Private tsmiDG1 As ToolStripMenuItem

    Private frmConsole As ProcessConsole
    Private getAciveJobType As Methods.frameJobType
    ''' <summary>
    ''' Plain Boolean flags with no locking that start as False. Any handler raised on a timer
    ''' thread that reads or writes them shares them with the UI thread without synchronization.
    ''' </summary>
    Private PresetChangeInProgress As Boolean
    Private RetrievingInfo As Boolean
    Private ptrace As processTracer


End Class
End Namespace
