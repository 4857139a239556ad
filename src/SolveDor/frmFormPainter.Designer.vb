Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormPainter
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
        Me.cmdSave = New System.Windows.Forms.Button
        Me.lblSample = New System.Windows.Forms.Label
        Me.fgColor = New System.Windows.Forms.ComboBox
        Me.bgColor = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblSample2 = New System.Windows.Forms.Label
        Me.pnlSample = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlSample.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(14, 249)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(83, 23)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "&Apply"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'lblSample
        '
        Me.lblSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSample.Location = New System.Drawing.Point(15, 9)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(135, 23)
        Me.lblSample.TabIndex = 1
        Me.lblSample.Text = "Sample 1"
        Me.lblSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fgColor
        '
        Me.fgColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.fgColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fgColor.FormattingEnabled = True
        Me.fgColor.Location = New System.Drawing.Point(18, 35)
        Me.fgColor.Name = "fgColor"
        Me.fgColor.Size = New System.Drawing.Size(168, 21)
        Me.fgColor.TabIndex = 74
        '
        'bgColor
        '
        Me.bgColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.bgColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.bgColor.FormattingEnabled = True
        Me.bgColor.Location = New System.Drawing.Point(18, 83)
        Me.bgColor.Name = "bgColor"
        Me.bgColor.Size = New System.Drawing.Size(168, 21)
        Me.bgColor.TabIndex = 75
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "Text:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Background:"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(103, 249)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(83, 23)
        Me.cmdClose.TabIndex = 78
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(15, 37)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(135, 55)
        Me.TabControl1.TabIndex = 79
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblSample2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(127, 29)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblSample2
        '
        Me.lblSample2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSample2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSample2.Location = New System.Drawing.Point(6, 3)
        Me.lblSample2.Name = "lblSample2"
        Me.lblSample2.Size = New System.Drawing.Size(115, 23)
        Me.lblSample2.TabIndex = 2
        Me.lblSample2.Text = "Sample 2"
        Me.lblSample2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSample
        '
        Me.pnlSample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSample.Controls.Add(Me.TabControl1)
        Me.pnlSample.Controls.Add(Me.lblSample)
        Me.pnlSample.Location = New System.Drawing.Point(18, 132)
        Me.pnlSample.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlSample.Name = "pnlSample"
        Me.pnlSample.Size = New System.Drawing.Size(168, 101)
        Me.pnlSample.TabIndex = 82
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(12, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(181, 2)
        Me.Label3.TabIndex = 83
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(80, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Preview"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmFormPainter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(205, 284)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pnlSample)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bgColor)
        Me.Controls.Add(Me.fgColor)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmFormPainter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Form Colors"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlSample.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lblSample As System.Windows.Forms.Label
    Friend WithEvents fgColor As System.Windows.Forms.ComboBox
    Friend WithEvents bgColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblSample2 As System.Windows.Forms.Label
    Friend WithEvents pnlSample As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
End Namespace
