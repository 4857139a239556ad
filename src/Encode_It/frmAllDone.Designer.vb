Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllDone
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
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBtnHolder = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FadePanel = New System.Windows.Forms.Panel()
        Me.MsgBoard = New Encode_It.BillBoard()
        Me.lstOutputDir = New Encode_It.MyListView()
        Me.Panel1.SuspendLayout()
        Me.FadePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOk.Location = New System.Drawing.Point(203, 273)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Directory List:"
        '
        'lblBtnHolder
        '
        Me.lblBtnHolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBtnHolder.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnHolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBtnHolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBtnHolder.Image = My.Resources.Resources.Donations
        Me.lblBtnHolder.Location = New System.Drawing.Point(77, 60)
        Me.lblBtnHolder.Name = "lblBtnHolder"
        Me.lblBtnHolder.Size = New System.Drawing.Size(98, 32)
        Me.lblBtnHolder.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Job Status:"
        '
        'lblMessage
        '
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(3, 21)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(188, 69)
        Me.lblMessage.TabIndex = 27
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblMessage)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(12, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(198, 97)
        Me.Panel1.TabIndex = 28
        '
        'FadePanel
        '
        Me.FadePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FadePanel.BackColor = System.Drawing.SystemColors.Control
        Me.FadePanel.Controls.Add(Me.MsgBoard)
        Me.FadePanel.Controls.Add(Me.lblBtnHolder)
        Me.FadePanel.Location = New System.Drawing.Point(216, 9)
        Me.FadePanel.Name = "FadePanel"
        Me.FadePanel.Size = New System.Drawing.Size(253, 97)
        Me.FadePanel.TabIndex = 31
        '
        'MsgBoard
        '
        Me.MsgBoard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MsgBoard.BackColor = System.Drawing.SystemColors.Control
        Me.MsgBoard.FadeDuration = 10.0R
        Me.MsgBoard.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsgBoard.Location = New System.Drawing.Point(3, 7)
        Me.MsgBoard.Messages = New String() {"Test1", "Test2"}
        Me.MsgBoard.Name = "MsgBoard"
        Me.MsgBoard.ShowMessageDuration = 15
        Me.MsgBoard.Size = New System.Drawing.Size(247, 50)
        Me.MsgBoard.TabIndex = 30
        Me.MsgBoard.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstOutputDir
        '
        Me.lstOutputDir.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstOutputDir.FullRowSelect = True
        Me.lstOutputDir.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstOutputDir.Location = New System.Drawing.Point(12, 128)
        Me.lstOutputDir.Name = "lstOutputDir"
        Me.lstOutputDir.OwnerDraw = True
        Me.lstOutputDir.ShowItemToolTips = True
        Me.lstOutputDir.Size = New System.Drawing.Size(457, 136)
        Me.lstOutputDir.TabIndex = 27
        Me.lstOutputDir.UseCompatibleStateImageBehavior = False
        Me.lstOutputDir.View = System.Windows.Forms.View.Details
        '
        'frmAllDone
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(481, 305)
        Me.Controls.Add(Me.FadePanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstOutputDir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOk)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(489, 339)
        Me.Name = "frmAllDone"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "All Done!"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FadePanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstOutputDir As MyListView
    Friend WithEvents lblBtnHolder As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FadePanel As System.Windows.Forms.Panel
    Friend WithEvents MsgBoard As Encode_It.BillBoard
End Class
End Namespace
