Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents PGB1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblClip As System.Windows.Forms.Label
    Friend WithEvents lblComSkipV As System.Windows.Forms.Label
    Friend WithEvents lblComSkipA As System.Windows.Forms.Label
    Friend WithEvents lblTimeLeft As System.Windows.Forms.Label
    Friend WithEvents grpStats As System.Windows.Forms.GroupBox
    Friend WithEvents tabCtrlSettings As System.Windows.Forms.TabControl
    Friend WithEvents chkAutoResolution As System.Windows.Forms.CheckBox
    Friend WithEvents grpSetting As System.Windows.Forms.GroupBox
    Friend WithEvents cmdFrmSize As System.Windows.Forms.Button
    Friend WithEvents cmdGo As System.Windows.Forms.Button
    Friend WithEvents cmdCancelProcesses As System.Windows.Forms.Button
    Friend WithEvents cmdSelAll As System.Windows.Forms.Button
    Friend WithEvents cmdSelNone As System.Windows.Forms.Button
    Friend WithEvents btnSrcPath As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblVideoSize As System.Windows.Forms.Label
    Friend WithEvents lblVideoFormat As System.Windows.Forms.Label
    Friend WithEvents lblVideoLength As System.Windows.Forms.Label
    Friend WithEvents lblVideoBitrate As System.Windows.Forms.Label
    Friend WithEvents lblAudioCHs As System.Windows.Forms.Label
    Friend WithEvents lblAudioFormat As System.Windows.Forms.Label
    Friend WithEvents lblAudioLength As System.Windows.Forms.Label
    Friend WithEvents lblAudioBitrate As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents chkSearchSub As System.Windows.Forms.CheckBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents grpBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOutputDir As System.Windows.Forms.Button
    Friend WithEvents cmdMoveUp As System.Windows.Forms.Button
    Friend WithEvents cmdMoveDn As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents grpOutput As System.Windows.Forms.GroupBox
    Friend WithEvents tpSettings As System.Windows.Forms.TabPage
    Friend WithEvents chkDemux As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoveAd As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowExtPro As System.Windows.Forms.CheckBox
End Class
End Namespace
