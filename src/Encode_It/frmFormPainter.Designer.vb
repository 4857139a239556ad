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
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(31, 205)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(71, 23)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "&Apply"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'lblSample
        '
        Me.lblSample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSample.Location = New System.Drawing.Point(31, 137)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(142, 50)
        Me.lblSample.TabIndex = 1
        Me.lblSample.Text = "Sample "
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
        Me.bgColor.Location = New System.Drawing.Point(18, 88)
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
        Me.Label2.Location = New System.Drawing.Point(15, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Background:"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(102, 205)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(71, 23)
        Me.cmdClose.TabIndex = 78
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmFormPainter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(205, 240)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bgColor)
        Me.Controls.Add(Me.fgColor)
        Me.Controls.Add(Me.lblSample)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmFormPainter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Form Colors"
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
End Class
End Namespace
