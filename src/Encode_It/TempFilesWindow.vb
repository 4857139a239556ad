' Lets the user pick the system temp directory or their own, and browse for, create, view or clear
' it. The choice goes to My.Settings only when OK has confirmed the directory exists or created
' it. cmdOk_Click sets SaveOnClose before closing, and the FormClosing handler saves only when it
' is set. rtnAppTmpDir puts a ktmp1 subfolder in the path for browsing, creating and clearing.
Imports System.IO

Namespace Encode_It
Public Class TempFilesWindow

    ''' <summary>
    ''' Set only after cmdOk_Click validates the path; closing any other way leaves the settings
    ''' unchanged.
    ''' </summary>
    Private SaveOnClose As Boolean = False

    Private Sub TempFilesWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SaveOnClose = True Then
            My.Settings.sDefaultTempPath = txtTempPath.Text
            My.Settings.schkSystemTmp = rbSystemTemp.Checked
            e.Cancel = False
        End If

    End Sub

    Private Sub SendFoucusToTbox(ByVal tempPathTxtBox As TextBox)
        tempPathTxtBox.SelectAll()
        tempPathTxtBox.Focus()
    End Sub

    Private Sub TempFilesWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only rbUserDefinedTemp is set from settings. If neither button ends up checked, the
        ' textbox keeps its designer text.
        rbUserDefinedTemp.Checked = Not My.Settings.schkSystemTmp

        If rbUserDefinedTemp.Checked Then
            txtTempPath.Text = GetTempDirectory(TempDirType.UserDefined)
        ElseIf rbSystemTemp.Checked Then
            txtTempPath.Text = GetTempDirectory(TempDirType.SystemDefault)
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim tempDir As String = txtTempPath.Text

        Try
            ' The check uses the path as typed, so an existing folder is kept without ktmp1. Only
            ' a missing path goes through createTempDir.
            If Not Directory.Exists(tempDir) Then
                Dim msg As String = String.Format("Directory '{0}' does not exists.{1}Create it?", tempDir, Chr(13) & Chr(10))
                Select Case MessageBox.Show(msg, "Create Directory", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    Case Windows.Forms.DialogResult.Yes
                        txtTempPath.Text = createTempDir(txtTempPath.Text)
                    Case Windows.Forms.DialogResult.No
                        SendFoucusToTbox(txtTempPath)
                        Exit Sub
                End Select
            Else
                'The directory already exists
            End If

        Catch ex As System.Exception
            ' A failure, such as GetFullPath rejecting a malformed path, resets the textbox and
            ' keeps the dialog open without saving.
            txtTempPath.Text = GetTempDirectory(TempDirType.UserDefined)
            SendFoucusToTbox(txtTempPath)
            If TypeOf ex Is System.ArgumentException Then
                MessageBox.Show(ex.Message, "Path error")
            ElseIf TypeOf ex Is System.NotSupportedException Then
                MessageBox.Show("Invalid characterin file path", "File Path Error")
            Else
                MessageBox.Show(ex.Message, "Error")
            End If
            Exit Sub

        End Try

        'are we ok & closing
        SaveOnClose = True
        Me.Close()

    End Sub

    Private Sub rbUserDefinedTemp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUserDefinedTemp.CheckedChanged
        ' This event also fires when rbUserDefinedTemp becomes unchecked, so it handles a switch
        ' to either option.
        If rbSystemTemp.Checked Then
            txtTempPath.Text = GetTempDirectory(TempDirType.SystemDefault)
            txtTempPath.ReadOnly = True

        ElseIf rbUserDefinedTemp.Checked Then
            txtTempPath.ReadOnly = False

        End If
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ' Checking this option first makes the textbox editable through the CheckedChanged
        ' handler.
        rbUserDefinedTemp.Checked = True
        Try

            Using fdlg As New FolderBrowserDialog
                fdlg.Description = "Browse and select desired temporary directory."
                fdlg.ShowDialog()
                ' If no folder is chosen, SelectedPath stays empty and the textbox is left as it
                ' was.
                If fdlg.SelectedPath.Trim() = "" Or IsNothing(fdlg.SelectedPath) Then
                    Exit Sub
                End If
                txtTempPath.Text = rtnAppTmpDir(fdlg.SelectedPath)
                txtTempPath.Focus()
                txtTempPath.Select(0, 0)
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function createTempDir(ByVal dirPath As String) As String
        ' GetFullPath resolves a relative entry against the current directory before ktmp1 is
        ' added.
        dirPath = rtnAppTmpDir(System.IO.Path.GetFullPath(dirPath))
        dirPath = System.IO.Directory.CreateDirectory(dirPath).FullName
        createTempDir = dirPath
    End Function

    ''' <summary>
    ''' C:\Temp becomes C:\Temp\ktmp1. C:\Temp\ktmp1 is returned unchanged, so applying this twice
    ''' adds nothing more.
    ''' </summary>
    Private Function rtnAppTmpDir(ByVal dir As String) As String
        Dim dirVar As String = Path.GetFileName(dir)
        Select Case dirVar
            Case "ktmp1"
                'Don't to anything there
            Case Else
                dir = Path.Combine(dir, "ktmp1")
        End Select

        rtnAppTmpDir = dir
    End Function

    Private Sub btnViewClearTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click, btnViewTemp.Click
        Dim tempDir As String = txtTempPath.Text
        If System.IO.Directory.Exists(tempDir) Then
            If sender.Equals(btnViewTemp) Then
                ProcessStarter(tempDir)

            End If
            If sender.Equals(btnClear) Then
                ' View opens the directory as typed, but Clear passes its ktmp1 subfolder, so
                ' clearing C:\Work targets C:\Work\ktmp1.
                ClearDirectory(rtnAppTmpDir(tempDir))
            End If
        ElseIf tempDir = "" Then
            Dim msg As String = String.Format("Enter valid directory path!", tempDir)
            MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SendFoucusToTbox(txtTempPath)
        Else
            Dim msg As String = String.Format("Directory '{0}' was not found!", tempDir)
            MessageBox.Show(msg, "Directory Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SendFoucusToTbox(txtTempPath)
        End If
    End Sub

    Private Sub TempFilesWindow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' Escape restores both buttons from settings. The textbox then always gets the
            ' user-defined directory, replacing any system path set by the CheckedChanged handler.
            rbSystemTemp.Checked = My.Settings.schkSystemTmp
            rbUserDefinedTemp.Checked = Not My.Settings.schkSystemTmp
            txtTempPath.Text = GetTempDirectory(TempDirType.UserDefined)
        End If
    End Sub
End Class
End Namespace
