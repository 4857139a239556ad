Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProcessViewer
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
        Me.btn1 = New System.Windows.Forms.Button
        Me.RichTextBox1 = New System.Windows.Forms.TextBox
        Me.CloseAllWindows = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btn1
        '
        Me.btn1.Location = New System.Drawing.Point(154, 230)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(111, 29)
        Me.btn1.TabIndex = 2
        Me.btn1.Text = "Copy To Clipboard"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(14, 12)
        Me.RichTextBox1.Multiline = True
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.RichTextBox1.Size = New System.Drawing.Size(524, 212)
        Me.RichTextBox1.TabIndex = 3
        '
        'CloseAllWindows
        '
        Me.CloseAllWindows.Location = New System.Drawing.Point(287, 230)
        Me.CloseAllWindows.Name = "CloseAllWindows"
        Me.CloseAllWindows.Size = New System.Drawing.Size(111, 29)
        Me.CloseAllWindows.TabIndex = 4
        Me.CloseAllWindows.Text = "Close All Windows"
        Me.CloseAllWindows.UseVisualStyleBackColor = True
        '
        'ProcessViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 268)
        Me.Controls.Add(Me.CloseAllWindows)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.btn1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ProcessViewer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CloseAllWindows As System.Windows.Forms.Button
End Class
End Namespace
