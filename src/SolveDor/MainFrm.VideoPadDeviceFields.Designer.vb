Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents txtClipDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpPad As System.Windows.Forms.GroupBox
    Friend WithEvents chkSyncPad As System.Windows.Forms.CheckBox
    Friend WithEvents upDnPadRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents upDnPadBtm As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDnPadLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDnPadTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkPad As System.Windows.Forms.CheckBox
    Friend WithEvents txtSequence As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepDAR As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowCropPad As System.Windows.Forms.Button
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
    Friend WithEvents WaitControl As Encode_It.WaitCtrl
    Friend WithEvents CmbSrcPath As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOutputPath As System.Windows.Forms.ComboBox
    Friend WithEvents tsBtnDownloadURI As System.Windows.Forms.ToolStripButton
    Friend WithEvents tpDevices As System.Windows.Forms.TabPage
    Friend WithEvents chkSendToWpd As System.Windows.Forms.CheckBox
    Friend WithEvents btnMscPath As System.Windows.Forms.Button
    Friend WithEvents rbMsc As System.Windows.Forms.RadioButton
    Friend WithEvents txtMscPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveWpdSettings As System.Windows.Forms.Button
    Friend WithEvents txtVideoCodec As System.Windows.Forms.TextBox
    Friend WithEvents txtVideoFmt As System.Windows.Forms.TextBox
End Class
End Namespace
