' Lets the user choose where temporary files go, either the system default or a user-defined
' folder. The text in txtTempPath is the state every handler reads, and its TextChanged handler
' enables the view and clear buttons only while that text names an existing folder. Load fills the
' box from My.Settings, OK creates the folder and closes the form, and FormClosing writes the path
' and mode back to My.Settings.
Option Strict On
Option Explicit On
Option Infer Off
Imports Encode_It.Methods
Imports System.IO
Imports System.Windows.Forms

Namespace Encode_It
Public Class ScriptWindow
    Private Sub ScriptWindow_FormClosing(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                      Handles Me.FormClosing
        ' This runs on every close, so the settings get whatever the box holds at that moment, not
        ' only a path accepted by OK.
        With My.Settings
            .sDefaultTempPath = txtTempPath.Text
            .schkSystemTmp = rbSystemTemp.Checked
        End With
        e.Cancel = False
    End Sub

    Private Sub SendFoucusToTbox(ByVal tempPathTxtBox As TextBox)
        tempPathTxtBox.SelectAll()
        tempPathTxtBox.Focus()
    End Sub

    Private Sub ScriptWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler txtTempPath.KeyPress, AddressOf supressInvalidFilePathKeys

        With New Theme
            .Show(My.Settings.sActiveTheme, Me)
        End With

        With Me
            .rbUserDefinedTemp.Checked = Not My.Settings.schkSystemTmp
            If .rbUserDefinedTemp.Checked = True Then
                .txtTempPath.Text = GetTempDirectory(TempDirType.UserDefined, False)
            ElseIf .rbSystemTemp.Checked Then
                .txtTempPath.Text = GetTempDirectory(TempDirType.SystemDefault, False)
            End If
        End With
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' A typed folder is expanded, given the ktmp1 suffix, created and then written back,
            ' so "D:\work" becomes "D:\work\ktmp1". On any exception the box reverts to the stored
            ' user-defined path, its text is selected for retyping, and the form stays open.
            txtTempPath.Text = createTempDir(txtTempPath.Text)
        Catch ex As Exception
            txtTempPath.Text = GetTempDirectory(TempDirType.UserDefined, False)
            SendFoucusToTbox(txtTempPath)
            ' Path.GetFullPath raises NotSupportedException for a colon outside the drive part,
            ' which gets a fixed message, while other errors show their own text.
            If TypeOf ex Is ArgumentException Then
                MessageBox.Show(ex.Message, "Path error")
            ElseIf TypeOf ex Is NotSupportedException Then
                MessageBox.Show("Invalid characterin file path", "File path error")
            Else
                MessageBox.Show(ex.Message, "Error")
            End If
            Exit Sub
        End Try
        Me.Close()
    End Sub

    Private Sub rbUserDefinedTemp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUserDefinedTemp.CheckedChanged
        ' This fires on any change of rbUserDefinedTemp, so both buttons are tested. System mode
        ' reloads the default path and locks the box, and user mode unlocks it and keeps the
        ' current text.
        If rbSystemTemp.Checked = True Then
            txtTempPath.Text = GetTempDirectory(TempDirType.SystemDefault, False)
            txtTempPath.ReadOnly = True
        ElseIf rbUserDefinedTemp.Checked = True Then
            txtTempPath.ReadOnly = False
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        With My.Computer.FileSystem
            ' Deletes every top-level subfolder and file of the program's temporary folder
            ' (tmpDirName) under the typed path, permanently, without the recycle bin. The first
            ' exception stops the loop and leaves the rest in place.
            If Directory.Exists(txtTempPath.Text) AndAlso Directory.Exists(rtnAppTmpDir(txtTempPath.Text)) Then
                Dim dirFilter() As String = {"*.*"}

                Try
                    For Each foundDir As String In .GetDirectories(rtnAppTmpDir(txtTempPath.Text), FileIO.SearchOption.SearchTopLevelOnly, dirFilter)
                        ' With DoNothing, cancelling an error dialog just returns instead of
                        ' raising OperationCanceledException.
                        .DeleteDirectory(foundDir, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                    Next

                    For Each foundFile As String In .GetFiles(rtnAppTmpDir(txtTempPath.Text), FileIO.SearchOption.SearchTopLevelOnly, dirFilter)
                        .DeleteFile(foundFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ErrorLogger(ex, "cmdClear_Click")
                    Exit Sub
                End Try
            End If
        End With

    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ' Switching to user mode first unlocks the box through rbUserDefinedTemp_CheckedChanged,
        ' and the mode stays user-defined even if the dialog is cancelled.
        rbUserDefinedTemp.Checked = True
        Try
            Using fBrowse As New FolderBrowserDialog
                With fBrowse
                    .Description = "Browse and select desired temporary directory."
                    .ShowDialog()
                End With
                ' The dialog result is not read, so a blank selection is what ends the handler.
                If fBrowse.SelectedPath.Trim = "" Or IsNothing(fBrowse.SelectedPath) Then
                    Exit Sub
                End If
                ' The folder is only named here, with ktmp1 appended, and OK creates it later.
                txtTempPath.Text = rtnAppTmpDir(fBrowse.SelectedPath)
                With txtTempPath
                    .Focus()
                    .Select(0, 0)
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function createTempDir(ByVal dirPath As String) As String
        ' CreateDirectory also creates missing parent folders and succeeds when the folder already
        ' exists, so OK behaves the same either way.
        dirPath = rtnAppTmpDir(Path.GetFullPath(dirPath))
        dirPath = Directory.CreateDirectory(dirPath).FullName
        Return dirPath
    End Function
    ''' <summary>
    ''' Appends tmpDirName unless the last path segment already equals it. A trailing separator
    ''' leaves an empty last segment, so "C:\x\ktmp1\" becomes "C:\x\ktmp1\ktmp1".
    ''' </summary>
    Private Function rtnAppTmpDir(ByVal dir As String) As String

        Dim tmpDir As String = Path.GetFileName(dir)

        If tmpDir = tmpDirName Then
        Else
            dir = Path.GetFullPath(dir & "\" & tmpDirName)
        End If
        Return dir
    End Function

    Private Sub btnViewTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewTemp.Click
        ' Opens the folder through the shell, and the button is enabled only while the text names
        ' an existing folder.
        System.Diagnostics.Process.Start(txtTempPath.Text)
    End Sub

    Private Sub ScriptWindow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Escape restores the radio buttons from the saved mode and the path from the stored
        ' user-defined value, without closing the form.
        If e.KeyChar = ChrW(Keys.Escape) Then
            rbSystemTemp.Checked = My.Settings.schkSystemTmp
            rbUserDefinedTemp.Checked = Not My.Settings.schkSystemTmp
            txtTempPath.Text = GetTempDirectory(TempDirType.UserDefined, False)
        End If
    End Sub

    Private Sub txtTempPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTempPath.TextChanged
        ' This is checked on every text change, including changes made by code, so the buttons
        ' track the box as the user types.
        If Directory.Exists(txtTempPath.Text) Then
            btnViewTemp.Enabled = True
            btnClear.Enabled = True
        Else
            btnViewTemp.Enabled = False
            btnClear.Enabled = False
        End If
    End Sub

End Class
End Namespace
