' Declares the controls of a Windows Forms encoding window, grouped by the settings tab page they
' sit on, along with the timers and working state the form keeps between events. Controls declared
' WithEvents can have handlers bound through a Handles clause, while fields declared with Dim
' cannot and need AddHandler instead. Three System.Timers.Timer fields poll running jobs. The
' remaining fields hold the current grid row, demuxed stream paths, hit-test results and a worker
' thread, and every method of the class shares them. Option Explicit On and Option Infer Off force
' every variable to be declared with an explicit type.
Option Explicit On
Option Infer Off

Imports System.Text
Imports System.IO
Imports System.Drawing.Text
Imports System.Management
Imports System.ComponentModel
Imports System.Threading

Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "GuiCtrls"

#Region "tpSettings appears in tab 1 of tabCtrlSettings"
    ''' <summary>
    ''' Every control field here is Friend, so code anywhere in the assembly can read or change
    ''' these controls, not only this form.
    ''' </summary>
    Friend WithEvents chkShutDn As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowFileTypes As System.Windows.Forms.Button
    Friend WithEvents chkOverWriteOn As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeleteLgs As System.Windows.Forms.CheckBox
#End Region

#Region "tpAudio appears in tab 2 of tabCtrlSettings"
    Friend WithEvents tpAudio As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbAudioCodec As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbAudioBitrate As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbCHs As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSamplingFreq As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MoInfo As System.Windows.Forms.TextBox
#End Region

#Region "tpaVideoB appears in tab 3 of tabCtrlSettings"
    Friend WithEvents tpaVideoB As System.Windows.Forms.TabPage
    Friend WithEvents grpCrop As System.Windows.Forms.GroupBox
    Friend WithEvents chkCrop As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncCrop As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' NumericUpDown keeps a Decimal Value clamped to its Minimum and Maximum, so crop amounts read
    ''' from these four never leave that range and need conversion before integer pixel math.
    ''' </summary>
    Friend WithEvents upDnCropRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents upDnCropBtm As System.Windows.Forms.NumericUpDown
    Friend WithEvents upDnCropLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents upDnCropTop As System.Windows.Forms.NumericUpDown
#End Region

#Region "tpVideoA appears in tab 4 of tabCtrlSettings"
    Friend WithEvents tpVideoA As System.Windows.Forms.TabPage
    Friend WithEvents lblClipDurationSecs As System.Windows.Forms.Label
    Friend WithEvents lblFrameRateFPS As System.Windows.Forms.Label
    Friend WithEvents hlCrop As System.Windows.Forms.LinkLabel
    Friend WithEvents txtFrameRate As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtCustHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtCustWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblGOP_Size As System.Windows.Forms.Label
    Friend WithEvents cmbGOP_Size As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFieldOrder As System.Windows.Forms.ComboBox
    Friend WithEvents chkDnrlce As System.Windows.Forms.CheckBox
    Friend WithEvents chkTwoPass As System.Windows.Forms.CheckBox
    Friend WithEvents chkHighQuality As System.Windows.Forms.CheckBox
    Friend WithEvents lblStandard As System.Windows.Forms.Label
    Friend WithEvents cmbStandard As System.Windows.Forms.ComboBox
    Friend WithEvents lblAspectRatio As System.Windows.Forms.Label
    Friend WithEvents cmbAspectRatio As System.Windows.Forms.ComboBox
    Friend WithEvents lblPresets As System.Windows.Forms.Label
    Friend WithEvents cmbPresets As System.Windows.Forms.ComboBox
    Friend WithEvents lblResolution As System.Windows.Forms.Label
    Friend WithEvents cmbResolution As System.Windows.Forms.ComboBox
    Friend WithEvents lblBitrate As System.Windows.Forms.Label
    Friend WithEvents cmbVideoBitrate As System.Windows.Forms.ComboBox
    Friend WithEvents lblFrameRate As System.Windows.Forms.Label
    Friend WithEvents lblCustomRes As System.Windows.Forms.Label
    Friend WithEvents chkDuration As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Despite the txt prefix this is a NumericUpDown, so the clip duration must be read from its
    ''' Decimal Value rather than its Text.
    ''' </summary>
    Friend WithEvents txtClipDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents hlPad As System.Windows.Forms.LinkLabel
    Friend WithEvents grpPad As System.Windows.Forms.GroupBox
    Friend WithEvents chkSyncPad As System.Windows.Forms.CheckBox
    Friend WithEvents upDnPadRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents upDnPadBtm As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so UpDnPadLeft and UpDnPadTop may be referenced
    ''' with either capitalisation.
    ''' </summary>
    Friend WithEvents UpDnPadLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDnPadTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkPad As System.Windows.Forms.CheckBox
    Friend WithEvents txtSequence As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepDAR As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowCropPad As System.Windows.Forms.Button
#End Region

    Friend WithEvents FileAssocationTsmi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetFileAssocationTsmi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteFileAssocationTsmi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddToScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceHolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents saveTempFilesTsmi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PlaySourceAsScriptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoScriptsFoundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiProjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewProjectTsmi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBtnGoAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnRemovePrj As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkCopyTs As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAsync As System.Windows.Forms.TextBox
    Friend WithEvents ToolTipText As System.Windows.Forms.TextBox
    Friend WithEvents tsmiEditCoomskip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAddPreset As System.Windows.Forms.Button
    ''' <summary>
    ''' A control type from this same namespace, declared WithEvents so its own events can be
    ''' handled like any other control's.
    ''' </summary>
    Friend WithEvents WaitControl As Encode_It.WaitCtrl
    Friend WithEvents cmbSrcPath As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOutputPath As System.Windows.Forms.ComboBox
    Friend WithEvents tsBtnDownloadURI As System.Windows.Forms.ToolStripButton

#Region "tpDevices appears in tab 7 of tabCtrlSettings"
    Friend WithEvents tpDevices As System.Windows.Forms.TabPage
    Friend WithEvents chkSendToWpd As System.Windows.Forms.CheckBox
    Friend WithEvents btnMscPath As System.Windows.Forms.Button
    Friend WithEvents rbMsc As System.Windows.Forms.RadioButton
    Friend WithEvents txtMscPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveWpdSettings As System.Windows.Forms.Button
    Friend WithEvents txtVideoCodec As System.Windows.Forms.TextBox
    Friend WithEvents txtVideoFmt As System.Windows.Forms.TextBox
    Friend WithEvents cMnuPresets As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsMnuPresetAddNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuPresetDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuPresetSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBrowser As System.Windows.Forms.Label
    Friend WithEvents chkReCode As System.Windows.Forms.CheckBox
    Friend WithEvents grpProcessing As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedFile0 As System.Windows.Forms.Label
    Friend WithEvents lblSendTo As System.Windows.Forms.Label
    Friend WithEvents btnNewMtpFolder As System.Windows.Forms.Button
    Friend WithEvents btnMtpSetup As System.Windows.Forms.Button
    Friend WithEvents btnDeviceInfo As System.Windows.Forms.Button
    Friend WithEvents cmbDeviceList As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDevDir As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' RadioButtons with the default AutoCheck clear each other when one is checked, so rbMtp and
    ''' rbMsc act as a single choice only while they share the same parent container.
    ''' </summary>
    Friend WithEvents rbMtp As System.Windows.Forms.RadioButton
#End Region

#End Region

#Region "Globals"
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless its SynchronizingObject is
    ''' set, so handlers for these three timers must marshal through Invoke before touching any
    ''' control on this form.
    ''' </summary>
    Friend WithEvents comskipProgressTimer As System.Timers.Timer 'check the comskip process for eror
    Friend WithEvents demuxProgressTimer As System.Timers.Timer 'check the demuxing process for eror
    ''' <summary>
    ''' With AutoReset left true, Elapsed keeps firing on schedule even while an earlier handler is
    ''' still running, so a slow handler can overlap itself.
    ''' </summary>
    Friend WithEvents encodeProgressTimer As System.Timers.Timer 'output processing status to the detailed output textbox

    ''' <summary>
    ''' Declared with Dim rather than WithEvents, so this grid's events cannot use a Handles clause
    ''' and must be wired with AddHandler.
    ''' </summary>
    Dim DG1 As System.Windows.Forms.DataGridView
    Dim PassVideoInfo As DvdAuthorFw
    ''' <summary>
    ''' DataGridViewRow is a reference type, so this field points at a live row and sees later edits
    ''' to its cells.
    ''' </summary>
    Dim Job As System.Windows.Forms.DataGridViewRow
    ''' <summary>
    ''' Kept as text, so any comparison or arithmetic on the rate has to parse it first.
    ''' </summary>
    Dim programDataRate As String 'this is the rate at which the encoding is running above real time speed.
    Dim AudioDataRate As String 'this is the rate at which the audio stream is being written and it's measured in Kbs

    ''' <summary>
    ''' Both paths start as Nothing until assigned, and String.IsNullOrEmpty treats that the same as
    ''' an empty path.
    ''' </summary>
    Dim DemuxedVideoPath As String
    Dim DemuxedAudioPath As String

    Dim dgCellClicked As DataGridViewCell

    ''' <summary>
    ''' ListView.HitTest fills this with the item and subitem under a point, and either is Nothing
    ''' when the point misses them.
    ''' </summary>
    Dim testInfo As ListViewHitTestInfo
    ''' <summary>
    ''' DataGridView.HitTest returns a Type of None, with row and column indexes of -1, when the
    ''' point lies on no cell or header.
    ''' </summary>
    Dim dgTestInfo As DataGridView.HitTestInfo
    ''' <summary>
    ''' A Thread object can be started only once, and starting it again throws ThreadStateException,
    ''' so each new run needs a fresh Thread.
    ''' </summary>
    Dim ffmpegInfoThrd As Threading.Thread
    Private ptrace As processTracer

    ''' <summary>
    ''' Typed as the base Array class, so elements come back as Object and need casting before use
    ''' as paths or names.
    ''' </summary>
    Dim listFiles As Array
    Dim MovieOuputDir As String

    'used to buid File/folder deletion list

    Dim lstFileNames As MyListView
    ''' <summary>
    ''' Like DG1, this menu item is not WithEvents, so its Click must be hooked with AddHandler.
    ''' </summary>
    Dim tsmiDG1 As ToolStripMenuItem

#End Region
End Class
End Namespace
