Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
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
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.fileStatus = New System.Windows.Forms.RichTextBox()
        Me.fileHeader = New System.Windows.Forms.RichTextBox()
        Me.featureHeader = New System.Windows.Forms.RichTextBox()
        Me.featureStatus = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(164, 257)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'fileStatus
        '
        Me.fileStatus.Location = New System.Drawing.Point(12, 33)
        Me.fileStatus.Name = "fileStatus"
        Me.fileStatus.ReadOnly = True
        Me.fileStatus.Size = New System.Drawing.Size(379, 105)
        Me.fileStatus.TabIndex = 2
        Me.fileStatus.Text = ""
        Me.fileStatus.WordWrap = False
        '
        'fileHeader
        '
        Me.fileHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.fileHeader.Location = New System.Drawing.Point(12, 14)
        Me.fileHeader.Multiline = False
        Me.fileHeader.Name = "fileHeader"
        Me.fileHeader.ReadOnly = True
        Me.fileHeader.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.fileHeader.Size = New System.Drawing.Size(379, 18)
        Me.fileHeader.TabIndex = 3
        Me.fileHeader.Text = ""
        Me.fileHeader.WordWrap = False
        '
        'featureHeader
        '
        Me.featureHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.featureHeader.Location = New System.Drawing.Point(12, 144)
        Me.featureHeader.Multiline = False
        Me.featureHeader.Name = "featureHeader"
        Me.featureHeader.ReadOnly = True
        Me.featureHeader.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.featureHeader.Size = New System.Drawing.Size(379, 18)
        Me.featureHeader.TabIndex = 5
        Me.featureHeader.Text = ""
        Me.featureHeader.WordWrap = False
        '
        'featureStatus
        '
        Me.featureStatus.Location = New System.Drawing.Point(12, 163)
        Me.featureStatus.Name = "featureStatus"
        Me.featureStatus.ReadOnly = True
        Me.featureStatus.Size = New System.Drawing.Size(379, 88)
        Me.featureStatus.TabIndex = 4
        Me.featureStatus.Text = ""
        Me.featureStatus.WordWrap = False
        '
        'frmSetup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(403, 292)
        Me.Controls.Add(Me.featureHeader)
        Me.Controls.Add(Me.featureStatus)
        Me.Controls.Add(Me.fileHeader)
        Me.Controls.Add(Me.fileStatus)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetup"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setup"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents fileStatus As System.Windows.Forms.RichTextBox
    Friend WithEvents fileHeader As System.Windows.Forms.RichTextBox
    Friend WithEvents featureHeader As System.Windows.Forms.RichTextBox
    Friend WithEvents featureStatus As System.Windows.Forms.RichTextBox
End Class
End Namespace
