Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLoadGui = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.lblLoadGui.BackColor = System.Drawing.Color.Transparent
        Me.lblLoadGui.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadGui.Location = New System.Drawing.Point(12, 9)
        Me.lblLoadGui.Name = "lblLoadGui"
        Me.lblLoadGui.Size = New System.Drawing.Size(298, 33)
        Me.lblLoadGui.TabIndex = 0
        Me.lblLoadGui.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(322, 51)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLoadGui)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SplashScreen1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLoadGui As System.Windows.Forms.Label

End Class
End Namespace
