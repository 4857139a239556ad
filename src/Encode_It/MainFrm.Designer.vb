Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents oFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewSrcFlderTSMnuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents mnuDefaultMediaPlayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgcMnuItmUni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultScriptEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cMenu1_Files As System.Windows.Forms.ContextMenuStrip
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
    Friend WithEvents tsMnuDefaultEditor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMnuOpenFiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMnuFilePlayer As System.Windows.Forms.ToolStripButton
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

End Class
End Namespace
