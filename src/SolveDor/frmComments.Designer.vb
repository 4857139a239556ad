Namespace Encode_It
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmComments
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents rbBug As System.Windows.Forms.RadioButton
    Friend WithEvents rbFeature As System.Windows.Forms.RadioButton
    Friend WithEvents rbComment As System.Windows.Forms.RadioButton
    Friend WithEvents panelReason As System.Windows.Forms.Panel
    Friend WithEvents lblCharsLeft As System.Windows.Forms.Label
    Friend WithEvents WaitCtrl1 As Encode_It.WaitCtrl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblError = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSelection = New System.Windows.Forms.Label
        Me.rbBug = New System.Windows.Forms.RadioButton
        Me.rbFeature = New System.Windows.Forms.RadioButton
        Me.rbComment = New System.Windows.Forms.RadioButton
        Me.panelReason = New System.Windows.Forms.Panel
        Me.lblCharsLeft = New System.Windows.Forms.Label
        Me.WaitCtrl1 = New Encode_It.WaitCtrl
        Me.panelReason.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSubmit
        '
        Me.btnSubmit.Location = New System.Drawing.Point(213, 241)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmit.TabIndex = 8
        Me.btnSubmit.Text = "Submit"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(294, 241)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.BackColor = System.Drawing.Color.Transparent
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(12, 254)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(0, 13)
        Me.lblError.TabIndex = 12
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(65, 24)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(304, 20)
        Me.txtEmail.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(24, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Email:"
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(65, 132)
        Me.txtDetails.MaxLength = 500
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails.Size = New System.Drawing.Size(304, 103)
        Me.txtDetails.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Reason:"
        '
        'lblSelection
        '
        Me.lblSelection.AutoSize = True
        Me.lblSelection.BackColor = System.Drawing.Color.Transparent
        Me.lblSelection.Location = New System.Drawing.Point(17, 132)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(42, 13)
        Me.lblSelection.TabIndex = 7
        Me.lblSelection.Text = "Details:"
        '
        'rbBug
        '
        Me.rbBug.AutoSize = True
        Me.rbBug.Checked = True
        Me.rbBug.Location = New System.Drawing.Point(3, 8)
        Me.rbBug.Name = "rbBug"
        Me.rbBug.Size = New System.Drawing.Size(79, 17)
        Me.rbBug.TabIndex = 2
        Me.rbBug.TabStop = True
        Me.rbBug.Text = "Bug Report"
        Me.rbBug.UseVisualStyleBackColor = True
        '
        'rbFeature
        '
        Me.rbFeature.AutoSize = True
        Me.rbFeature.Location = New System.Drawing.Point(3, 33)
        Me.rbFeature.Name = "rbFeature"
        Me.rbFeature.Size = New System.Drawing.Size(117, 17)
        Me.rbFeature.TabIndex = 3
        Me.rbFeature.Text = "Feature Suggestion"
        Me.rbFeature.UseVisualStyleBackColor = True
        '
        'rbComment
        '
        Me.rbComment.AutoSize = True
        Me.rbComment.Location = New System.Drawing.Point(3, 56)
        Me.rbComment.Name = "rbComment"
        Me.rbComment.Size = New System.Drawing.Size(69, 17)
        Me.rbComment.TabIndex = 4
        Me.rbComment.Text = "Comment"
        Me.rbComment.UseVisualStyleBackColor = True
        '
        'panelReason
        '
        Me.panelReason.BackColor = System.Drawing.Color.Transparent
        Me.panelReason.Controls.Add(Me.rbComment)
        Me.panelReason.Controls.Add(Me.rbFeature)
        Me.panelReason.Controls.Add(Me.rbBug)
        Me.panelReason.Location = New System.Drawing.Point(65, 50)
        Me.panelReason.Name = "panelReason"
        Me.panelReason.Size = New System.Drawing.Size(132, 76)
        Me.panelReason.TabIndex = 10
        '
        'lblCharsLeft
        '
        Me.lblCharsLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblCharsLeft.Location = New System.Drawing.Point(214, 106)
        Me.lblCharsLeft.Name = "lblCharsLeft"
        Me.lblCharsLeft.Size = New System.Drawing.Size(155, 23)
        Me.lblCharsLeft.TabIndex = 11
        Me.lblCharsLeft.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'WaitCtrl1
        '
        Me.WaitCtrl1.BackColor = System.Drawing.Color.Transparent
        Me.WaitCtrl1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.WaitCtrl1.Location = New System.Drawing.Point(12, 237)
        Me.WaitCtrl1.Name = "WaitCtrl1"
        Me.WaitCtrl1.Size = New System.Drawing.Size(185, 27)
        Me.WaitCtrl1.TabIndex = 13
        Me.WaitCtrl1.Visible = False
        '
        'frmComments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(391, 276)
        Me.ControlBox = False
        Me.Controls.Add(Me.WaitCtrl1)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.lblCharsLeft)
        Me.Controls.Add(Me.panelReason)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.lblSelection)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmComments"
        Me.Text = "Errors and Suggestions"
        Me.panelReason.ResumeLayout(False)
        Me.panelReason.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
