Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.cmdBrowseTemp = New System.Windows.Forms.Button
        Me.txtTempPath = New System.Windows.Forms.TextBox
        Me.btnViewTemp = New System.Windows.Forms.Button
        Me.lblTmpSize = New System.Windows.Forms.Label
        Me.btnShowFileTypes = New System.Windows.Forms.Button
        Me.cmdBrowseEditor = New System.Windows.Forms.Button
        Me.txtEditorPath = New System.Windows.Forms.TextBox
        Me.ChkEditor = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdBrowsePlayer = New System.Windows.Forms.Button
        Me.txtPlayerPath = New System.Windows.Forms.TextBox
        Me.ChkPlayer = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GrpTempDir = New System.Windows.Forms.GroupBox
        Me.rbSystemDefaultTemp = New System.Windows.Forms.RadioButton
        Me.rbUserDefinedTemp = New System.Windows.Forms.RadioButton
        Me.GrpFileDefaults = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkShowExtPro = New System.Windows.Forms.CheckBox
        Me.chkOverWriteOn = New System.Windows.Forms.CheckBox
        Me.chkDeleteLgs = New System.Windows.Forms.CheckBox
        Me.chkShutDn = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdDefaults = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkShowCntDn = New System.Windows.Forms.CheckBox
        Me.chkPlaySound = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.dUpDnQuality = New System.Windows.Forms.DomainUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblDelay = New System.Windows.Forms.Label
        Me.nUpDnDelay = New System.Windows.Forms.NumericUpDown
        Me.nUpDnSizePct = New System.Windows.Forms.NumericUpDown
        Me.chkOpenDir = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtScreenshots = New System.Windows.Forms.TextBox
        Me.cmdScreenshots = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkScreenshots = New System.Windows.Forms.CheckBox
        Me.GrpTempDir.SuspendLayout()
        Me.GrpFileDefaults.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nUpDnDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUpDnSizePct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Location = New System.Drawing.Point(416, 68)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(56, 21)
        Me.btnClear.TabIndex = 1
        Me.btnClear.Text = "&Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(104, 27)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(95, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'cmdBrowseTemp
        '
        Me.cmdBrowseTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseTemp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowseTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseTemp.Location = New System.Drawing.Point(477, 39)
        Me.cmdBrowseTemp.Name = "cmdBrowseTemp"
        Me.cmdBrowseTemp.Size = New System.Drawing.Size(25, 20)
        Me.cmdBrowseTemp.TabIndex = 0
        Me.cmdBrowseTemp.Text = "..."
        Me.cmdBrowseTemp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdBrowseTemp.UseVisualStyleBackColor = True
        '
        'txtTempPath
        '
        Me.txtTempPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTempPath.Location = New System.Drawing.Point(102, 40)
        Me.txtTempPath.Name = "txtTempPath"
        Me.txtTempPath.ReadOnly = True
        Me.txtTempPath.Size = New System.Drawing.Size(370, 20)
        Me.txtTempPath.TabIndex = 1
        '
        'btnViewTemp
        '
        Me.btnViewTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnViewTemp.Location = New System.Drawing.Point(354, 68)
        Me.btnViewTemp.Name = "btnViewTemp"
        Me.btnViewTemp.Size = New System.Drawing.Size(56, 21)
        Me.btnViewTemp.TabIndex = 2
        Me.btnViewTemp.Text = "&View "
        Me.btnViewTemp.UseVisualStyleBackColor = True
        '
        'lblTmpSize
        '
        Me.lblTmpSize.Location = New System.Drawing.Point(620, 481)
        Me.lblTmpSize.Name = "lblTmpSize"
        Me.lblTmpSize.Size = New System.Drawing.Size(39, 13)
        Me.lblTmpSize.TabIndex = 0
        '
        'btnShowFileTypes
        '
        Me.btnShowFileTypes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShowFileTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowFileTypes.Location = New System.Drawing.Point(272, 20)
        Me.btnShowFileTypes.Name = "btnShowFileTypes"
        Me.btnShowFileTypes.Size = New System.Drawing.Size(25, 20)
        Me.btnShowFileTypes.TabIndex = 91
        Me.btnShowFileTypes.Text = "..."
        Me.btnShowFileTypes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnShowFileTypes.UseVisualStyleBackColor = True
        '
        'cmdBrowseEditor
        '
        Me.cmdBrowseEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseEditor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowseEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseEditor.Location = New System.Drawing.Point(450, 32)
        Me.cmdBrowseEditor.Name = "cmdBrowseEditor"
        Me.cmdBrowseEditor.Size = New System.Drawing.Size(25, 20)
        Me.cmdBrowseEditor.TabIndex = 0
        Me.cmdBrowseEditor.Text = "..."
        Me.cmdBrowseEditor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdBrowseEditor.UseVisualStyleBackColor = True
        '
        'txtEditorPath
        '
        Me.txtEditorPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEditorPath.Location = New System.Drawing.Point(78, 32)
        Me.txtEditorPath.Name = "txtEditorPath"
        Me.txtEditorPath.ReadOnly = True
        Me.txtEditorPath.Size = New System.Drawing.Size(366, 20)
        Me.txtEditorPath.TabIndex = 1
        Me.txtEditorPath.Tag = ""
        '
        'ChkEditor
        '
        Me.ChkEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkEditor.AutoSize = True
        Me.ChkEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkEditor.Location = New System.Drawing.Point(481, 35)
        Me.ChkEditor.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.ChkEditor.Name = "ChkEditor"
        Me.ChkEditor.Size = New System.Drawing.Size(15, 14)
        Me.ChkEditor.TabIndex = 91
        Me.ChkEditor.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Script editor:"
        '
        'cmdBrowsePlayer
        '
        Me.cmdBrowsePlayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowsePlayer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowsePlayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowsePlayer.Location = New System.Drawing.Point(450, 67)
        Me.cmdBrowsePlayer.Name = "cmdBrowsePlayer"
        Me.cmdBrowsePlayer.Size = New System.Drawing.Size(25, 20)
        Me.cmdBrowsePlayer.TabIndex = 0
        Me.cmdBrowsePlayer.Text = "..."
        Me.cmdBrowsePlayer.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdBrowsePlayer.UseVisualStyleBackColor = True
        '
        'txtPlayerPath
        '
        Me.txtPlayerPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlayerPath.Location = New System.Drawing.Point(78, 67)
        Me.txtPlayerPath.Name = "txtPlayerPath"
        Me.txtPlayerPath.ReadOnly = True
        Me.txtPlayerPath.Size = New System.Drawing.Size(366, 20)
        Me.txtPlayerPath.TabIndex = 1
        Me.txtPlayerPath.Tag = ""
        '
        'ChkPlayer
        '
        Me.ChkPlayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkPlayer.AutoSize = True
        Me.ChkPlayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPlayer.Location = New System.Drawing.Point(481, 70)
        Me.ChkPlayer.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.ChkPlayer.Name = "ChkPlayer"
        Me.ChkPlayer.Size = New System.Drawing.Size(15, 14)
        Me.ChkPlayer.TabIndex = 93
        Me.ChkPlayer.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "File player:"
        '
        'GrpTempDir
        '
        Me.GrpTempDir.Controls.Add(Me.rbSystemDefaultTemp)
        Me.GrpTempDir.Controls.Add(Me.btnClear)
        Me.GrpTempDir.Controls.Add(Me.rbUserDefinedTemp)
        Me.GrpTempDir.Controls.Add(Me.txtTempPath)
        Me.GrpTempDir.Controls.Add(Me.btnViewTemp)
        Me.GrpTempDir.Controls.Add(Me.cmdBrowseTemp)
        Me.GrpTempDir.Location = New System.Drawing.Point(12, 12)
        Me.GrpTempDir.Name = "GrpTempDir"
        Me.GrpTempDir.Size = New System.Drawing.Size(508, 94)
        Me.GrpTempDir.TabIndex = 101
        Me.GrpTempDir.TabStop = False
        Me.GrpTempDir.Text = "Temporary Directory"
        '
        'rbSystemDefaultTemp
        '
        Me.rbSystemDefaultTemp.AutoSize = True
        Me.rbSystemDefaultTemp.Checked = True
        Me.rbSystemDefaultTemp.Location = New System.Drawing.Point(6, 19)
        Me.rbSystemDefaultTemp.Name = "rbSystemDefaultTemp"
        Me.rbSystemDefaultTemp.Size = New System.Drawing.Size(96, 17)
        Me.rbSystemDefaultTemp.TabIndex = 3
        Me.rbSystemDefaultTemp.TabStop = True
        Me.rbSystemDefaultTemp.Text = "System Default"
        Me.rbSystemDefaultTemp.UseVisualStyleBackColor = True
        '
        'rbUserDefinedTemp
        '
        Me.rbUserDefinedTemp.AutoSize = True
        Me.rbUserDefinedTemp.Location = New System.Drawing.Point(6, 42)
        Me.rbUserDefinedTemp.Name = "rbUserDefinedTemp"
        Me.rbUserDefinedTemp.Size = New System.Drawing.Size(90, 17)
        Me.rbUserDefinedTemp.TabIndex = 2
        Me.rbUserDefinedTemp.TabStop = True
        Me.rbUserDefinedTemp.Text = "User Defined:"
        Me.rbUserDefinedTemp.UseVisualStyleBackColor = True
        '
        'GrpFileDefaults
        '
        Me.GrpFileDefaults.Controls.Add(Me.txtEditorPath)
        Me.GrpFileDefaults.Controls.Add(Me.txtPlayerPath)
        Me.GrpFileDefaults.Controls.Add(Me.Label3)
        Me.GrpFileDefaults.Controls.Add(Me.Label1)
        Me.GrpFileDefaults.Controls.Add(Me.ChkEditor)
        Me.GrpFileDefaults.Controls.Add(Me.cmdBrowsePlayer)
        Me.GrpFileDefaults.Controls.Add(Me.cmdBrowseEditor)
        Me.GrpFileDefaults.Controls.Add(Me.Label2)
        Me.GrpFileDefaults.Controls.Add(Me.ChkPlayer)
        Me.GrpFileDefaults.Location = New System.Drawing.Point(12, 112)
        Me.GrpFileDefaults.Name = "GrpFileDefaults"
        Me.GrpFileDefaults.Size = New System.Drawing.Size(508, 104)
        Me.GrpFileDefaults.TabIndex = 102
        Me.GrpFileDefaults.TabStop = False
        Me.GrpFileDefaults.Text = "File Defaults"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(469, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "Other"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkShowExtPro)
        Me.GroupBox3.Controls.Add(Me.chkOverWriteOn)
        Me.GroupBox3.Controls.Add(Me.chkDeleteLgs)
        Me.GroupBox3.Controls.Add(Me.chkShutDn)
        Me.GroupBox3.Controls.Add(Me.btnShowFileTypes)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 367)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(303, 76)
        Me.GroupBox3.TabIndex = 103
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Other"
        '
        'chkShowExtPro
        '
        Me.chkShowExtPro.AutoSize = True
        Me.chkShowExtPro.Checked = True
        Me.chkShowExtPro.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowExtPro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowExtPro.Location = New System.Drawing.Point(6, 22)
        Me.chkShowExtPro.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkShowExtPro.Name = "chkShowExtPro"
        Me.chkShowExtPro.Size = New System.Drawing.Size(146, 17)
        Me.chkShowExtPro.TabIndex = 93
        Me.chkShowExtPro.Text = "Show External Processes"
        Me.chkShowExtPro.UseVisualStyleBackColor = True
        '
        'chkOverWriteOn
        '
        Me.chkOverWriteOn.AutoSize = True
        Me.chkOverWriteOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOverWriteOn.Location = New System.Drawing.Point(165, 51)
        Me.chkOverWriteOn.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkOverWriteOn.Name = "chkOverWriteOn"
        Me.chkOverWriteOn.Size = New System.Drawing.Size(88, 17)
        Me.chkOverWriteOn.TabIndex = 90
        Me.chkOverWriteOn.Text = "Overwrite On"
        Me.chkOverWriteOn.UseVisualStyleBackColor = True
        '
        'chkDeleteLgs
        '
        Me.chkDeleteLgs.AutoSize = True
        Me.chkDeleteLgs.Checked = True
        Me.chkDeleteLgs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeleteLgs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteLgs.Location = New System.Drawing.Point(165, 22)
        Me.chkDeleteLgs.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkDeleteLgs.Name = "chkDeleteLgs"
        Me.chkDeleteLgs.Size = New System.Drawing.Size(108, 17)
        Me.chkDeleteLgs.TabIndex = 89
        Me.chkDeleteLgs.Text = "Delete Extra Files"
        Me.chkDeleteLgs.UseVisualStyleBackColor = True
        '
        'chkShutDn
        '
        Me.chkShutDn.AutoSize = True
        Me.chkShutDn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShutDn.Location = New System.Drawing.Point(6, 51)
        Me.chkShutDn.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkShutDn.Name = "chkShutDn"
        Me.chkShutDn.Size = New System.Drawing.Size(91, 17)
        Me.chkShutDn.TabIndex = 92
        Me.chkShutDn.Text = "Shutdown PC"
        Me.chkShutDn.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdDefaults)
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Location = New System.Drawing.Point(321, 367)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(202, 76)
        Me.Panel1.TabIndex = 104
        '
        'cmdDefaults
        '
        Me.cmdDefaults.Location = New System.Drawing.Point(3, 27)
        Me.cmdDefaults.Name = "cmdDefaults"
        Me.cmdDefaults.Size = New System.Drawing.Size(95, 23)
        Me.cmdDefaults.TabIndex = 1
        Me.cmdDefaults.Text = "Restore &Defaults"
        Me.cmdDefaults.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkShowCntDn)
        Me.GroupBox1.Controls.Add(Me.chkPlaySound)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.dUpDnQuality)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.lblDelay)
        Me.GroupBox1.Controls.Add(Me.nUpDnDelay)
        Me.GroupBox1.Controls.Add(Me.nUpDnSizePct)
        Me.GroupBox1.Controls.Add(Me.chkOpenDir)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtScreenshots)
        Me.GroupBox1.Controls.Add(Me.cmdScreenshots)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chkScreenshots)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 222)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(511, 139)
        Me.GroupBox1.TabIndex = 105
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Screenshots"
        '
        'chkShowCntDn
        '
        Me.chkShowCntDn.AutoSize = True
        Me.chkShowCntDn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowCntDn.Location = New System.Drawing.Point(59, 112)
        Me.chkShowCntDn.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkShowCntDn.Name = "chkShowCntDn"
        Me.chkShowCntDn.Size = New System.Drawing.Size(148, 17)
        Me.chkShowCntDn.TabIndex = 124
        Me.chkShowCntDn.Text = "Show countdown window"
        Me.chkShowCntDn.UseVisualStyleBackColor = True
        '
        'chkPlaySound
        '
        Me.chkPlaySound.AutoSize = True
        Me.chkPlaySound.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPlaySound.Location = New System.Drawing.Point(59, 86)
        Me.chkPlaySound.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkPlaySound.Name = "chkPlaySound"
        Me.chkPlaySound.Size = New System.Drawing.Size(78, 17)
        Me.chkPlaySound.TabIndex = 123
        Me.chkPlaySound.Text = "Play sound"
        Me.chkPlaySound.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(348, 114)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 122
        Me.Label9.Text = "seconds"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(261, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 121
        Me.Label8.Text = "Quality:"
        '
        'dUpDnQuality
        '
        Me.dUpDnQuality.BackColor = System.Drawing.SystemColors.Window
        Me.dUpDnQuality.Items.Add("Low")
        Me.dUpDnQuality.Items.Add("Normal")
        Me.dUpDnQuality.Items.Add("High")
        Me.dUpDnQuality.Location = New System.Drawing.Point(309, 58)
        Me.dUpDnQuality.Name = "dUpDnQuality"
        Me.dUpDnQuality.ReadOnly = True
        Me.dUpDnQuality.Size = New System.Drawing.Size(64, 20)
        Me.dUpDnQuality.TabIndex = 120
        Me.dUpDnQuality.Text = "Quality"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(355, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 119
        Me.Label6.Text = "percent of original"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(273, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 118
        Me.Label7.Text = "Size:"
        '
        'lblDelay
        '
        Me.lblDelay.AutoSize = True
        Me.lblDelay.Location = New System.Drawing.Point(266, 114)
        Me.lblDelay.Name = "lblDelay"
        Me.lblDelay.Size = New System.Drawing.Size(37, 13)
        Me.lblDelay.TabIndex = 117
        Me.lblDelay.Text = "Delay:"
        '
        'nUpDnDelay
        '
        Me.nUpDnDelay.BackColor = System.Drawing.SystemColors.Window
        Me.nUpDnDelay.Location = New System.Drawing.Point(309, 110)
        Me.nUpDnDelay.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nUpDnDelay.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nUpDnDelay.Name = "nUpDnDelay"
        Me.nUpDnDelay.ReadOnly = True
        Me.nUpDnDelay.Size = New System.Drawing.Size(35, 20)
        Me.nUpDnDelay.TabIndex = 116
        Me.nUpDnDelay.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'nUpDnSizePct
        '
        Me.nUpDnSizePct.BackColor = System.Drawing.SystemColors.Window
        Me.nUpDnSizePct.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nUpDnSizePct.Location = New System.Drawing.Point(309, 84)
        Me.nUpDnSizePct.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nUpDnSizePct.Name = "nUpDnSizePct"
        Me.nUpDnSizePct.ReadOnly = True
        Me.nUpDnSizePct.Size = New System.Drawing.Size(43, 20)
        Me.nUpDnSizePct.TabIndex = 115
        Me.nUpDnSizePct.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'chkOpenDir
        '
        Me.chkOpenDir.AutoSize = True
        Me.chkOpenDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOpenDir.Location = New System.Drawing.Point(59, 60)
        Me.chkOpenDir.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkOpenDir.Name = "chkOpenDir"
        Me.chkOpenDir.Size = New System.Drawing.Size(116, 17)
        Me.chkOpenDir.TabIndex = 114
        Me.chkOpenDir.Text = "Browse to directory"
        Me.chkOpenDir.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(469, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Other"
        '
        'txtScreenshots
        '
        Me.txtScreenshots.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScreenshots.Location = New System.Drawing.Point(59, 32)
        Me.txtScreenshots.Name = "txtScreenshots"
        Me.txtScreenshots.ReadOnly = True
        Me.txtScreenshots.Size = New System.Drawing.Size(385, 20)
        Me.txtScreenshots.TabIndex = 110
        Me.txtScreenshots.Tag = ""
        '
        'cmdScreenshots
        '
        Me.cmdScreenshots.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdScreenshots.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdScreenshots.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScreenshots.Location = New System.Drawing.Point(450, 32)
        Me.cmdScreenshots.Name = "cmdScreenshots"
        Me.cmdScreenshots.Size = New System.Drawing.Size(25, 20)
        Me.cmdScreenshots.TabIndex = 109
        Me.cmdScreenshots.Text = "..."
        Me.cmdScreenshots.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdScreenshots.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 36)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 112
        Me.Label4.Text = "Save to:"
        '
        'chkScreenshots
        '
        Me.chkScreenshots.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkScreenshots.AutoSize = True
        Me.chkScreenshots.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScreenshots.Location = New System.Drawing.Point(481, 35)
        Me.chkScreenshots.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkScreenshots.Name = "chkScreenshots"
        Me.chkScreenshots.Size = New System.Drawing.Size(15, 14)
        Me.chkScreenshots.TabIndex = 111
        Me.chkScreenshots.UseVisualStyleBackColor = True
        '
        'Settings
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 451)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GrpFileDefaults)
        Me.Controls.Add(Me.GrpTempDir)
        Me.Controls.Add(Me.lblTmpSize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Settings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Settings"
        Me.GrpTempDir.ResumeLayout(False)
        Me.GrpTempDir.PerformLayout()
        Me.GrpFileDefaults.ResumeLayout(False)
        Me.GrpFileDefaults.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nUpDnDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUpDnSizePct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents txtTempPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseTemp As System.Windows.Forms.Button
    Friend WithEvents btnViewTemp As System.Windows.Forms.Button
    Friend WithEvents lblTmpSize As System.Windows.Forms.Label
    Friend WithEvents chkShowExtPro As System.Windows.Forms.CheckBox
    Friend WithEvents chkShutDn As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowFileTypes As System.Windows.Forms.Button
    Friend WithEvents chkDeleteLgs As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowseEditor As System.Windows.Forms.Button
    Friend WithEvents txtEditorPath As System.Windows.Forms.TextBox
    Friend WithEvents ChkEditor As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkOverWriteOn As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowsePlayer As System.Windows.Forms.Button
    Friend WithEvents txtPlayerPath As System.Windows.Forms.TextBox
    Friend WithEvents ChkPlayer As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GrpTempDir As System.Windows.Forms.GroupBox
    Friend WithEvents rbSystemDefaultTemp As System.Windows.Forms.RadioButton
    Friend WithEvents rbUserDefinedTemp As System.Windows.Forms.RadioButton
    Friend WithEvents GrpFileDefaults As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtScreenshots As System.Windows.Forms.TextBox
    Friend WithEvents cmdScreenshots As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkScreenshots As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpenDir As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nUpDnDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents nUpDnSizePct As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents cmdDefaults As System.Windows.Forms.Button
    Friend WithEvents dUpDnQuality As System.Windows.Forms.DomainUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkShowCntDn As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlaySound As System.Windows.Forms.CheckBox
End Class
End Namespace
