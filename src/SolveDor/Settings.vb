' Lets the user view and edit the application's settings in a form. On Load it copies values from
' My.Settings into the controls, and tick boxes, radio buttons and browse dialogs then change
' which paths are shown and editable. The editor and player paths are kept in iEditor and iPlayer,
' apart from their text boxes, so unticking a box can show DefaultText without losing the path. OK
' validates the four path boxes in turn and sets SaveOnClose before closing, and FormClosing then
' writes every control back through SaveSettings, so closing any other way leaves the stored
' settings unchanged. Defaults reload the controls from each setting's default value without
' saving them.
Imports Encode_It.Methods.TempDirType
Imports System.IO
Namespace Encode_It
Public Class Settings

    ''' <summary>
    ''' Stores the chosen directory in sDefaultTempPath with the ktmp1 folder joined on by
    ''' Methods.AppendDirectory. It shares its name with the read-only overload below, and VB tells
    ''' the two apart by the parameter.
    ''' </summary>
    Private WriteOnly Property iTempDirectory() As String
        Set(ByVal value As String)
            My.Settings.sDefaultTempPath = Methods.AppendDirectory(value, "ktmp1")
        End Set
    End Property

    ''' <summary>
    ''' Reads the temp path for the given type from Methods.GetTempDirectory, passing False as the
    ''' second argument.
    ''' </summary>
    Private ReadOnly Property iTempDirectory(ByVal DirectoryType As Methods.TempDirType) As String
        Get
            Return Methods.GetTempDirectory(DirectoryType, False)
        End Get
    End Property

    ''' <summary>
    ''' Placeholder shown in a disabled editor or player box, which ProgramOK accepts as it stands.
    ''' </summary>
    Private Const DefaultText As String = "<System Default>"
    ''' <summary>
    ''' These start as the stored paths and keep the real path while the text box may be showing
    ''' DefaultText.
    ''' </summary>
    Protected iEditor As String = My.Settings.sScriptEditor
    Protected iPlayer As String = My.Settings.sFilePlayer

    ''' <summary>
    ''' Setting writes both the field and the text box, so one assignment updates both what is saved
    ''' and what is shown.
    ''' </summary>
    Private Property pEditor() As String
        Set(ByVal value As String)
            iEditor = value
            txtEditorPath.Text = value
        End Set
        Get
            Return iEditor
        End Get
    End Property

    Private Property pPlayer() As String
        Set(ByVal value As String)
            iPlayer = value
            txtPlayerPath.Text = value
        End Set
        Get
            Return iPlayer
        End Get
    End Property

#Region "Form handlers"

    ''' <summary>
    ''' Selects the text before focusing, so the user can retype a rejected path straight away.
    ''' </summary>
    Private Sub SendFoucusToTbox(ByVal tempPathTxtBox As TextBox)
        tempPathTxtBox.SelectAll()
        tempPathTxtBox.Focus()
    End Sub

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Temp
        rbUserDefinedTemp.Checked = Not My.Settings.schkSystemTmp
        ' Extra Files
        chkShowExtPro.Checked = My.Settings.sShowExtPro
        chkDeleteLgs.Checked = My.Settings.sDeleteLogs
        chkShutDn.Checked = My.Settings.sShutDn
        chkOverWriteOn.Checked = My.Settings.sOverWrite
        ' Snapshots
        dUpDnQuality.SelectedItem = My.Settings.sScreenShotQuality
        nUpDnDelay.Value = My.Settings.sScreenDelay
        nUpDnSizePct.Value = My.Settings.sScreenSizePct
        chkScreenshots.Checked = My.Settings.sScreenShotChkd
        chkOpenDir.Checked = My.Settings.sScreenShotShowWhenDone
        chkPlaySound.Checked = My.Settings.sScreenPlaySound
        chkShowCntDn.Checked = My.Settings.sScreenShowCntDn

        ' Shows the temp path for whichever option was loaded from schkSystemTmp just above.
        If rbUserDefinedTemp.Checked Then
            txtTempPath.Text = iTempDirectory(UserDefined)
        ElseIf rbSystemDefaultTemp.Checked Then
            txtTempPath.Text = iTempDirectory(SystemDefault)
        End If

        ' This may be replaced by ShotEnabled in the loop below when screenshots are unticked.
        txtScreenshots.Text = SnapShot.OutputDirectory(False)
        'resets file path so that nothing appears in textbox
        If File.Exists(pEditor) Then
            ' Setting CancelEvent first makes Files_CheckedChanged swallow the event raised by the
            ' tick, so the box's state is applied once by the loop below.
            CancelEvent = True
            ChkEditor.Checked = True
        Else
            pEditor = ""
        End If
        If File.Exists(pPlayer) Then
            CancelEvent = True
            ChkPlayer.Checked = True
        Else
            pPlayer = ""
        End If

        ' Runs the handler for all three boxes, ticked or not, so the paths and buttons match the
        ' loaded state. For example, an unticked player box ends disabled and showing DefaultText.
        Dim boxes As CheckBox() = {ChkEditor, ChkPlayer, chkScreenshots}
        For Each Box As CheckBox In boxes
            Files_CheckedChanged(Box, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. The system default option fills the box with its path and locks
    ''' it, while the user-defined option only unlocks the box and leaves the current text.
    ''' </summary>
    Private Sub rbUserDefinedTemp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSystemDefaultTemp.CheckedChanged, rbUserDefinedTemp.CheckedChanged
        If rbSystemDefaultTemp.Checked Then
            txtTempPath.Text = iTempDirectory(SystemDefault)
            txtTempPath.ReadOnly = True
        ElseIf rbUserDefinedTemp.Checked Then
            txtTempPath.ReadOnly = False
        End If
    End Sub

#End Region

#Region "Control State Handlers"

    Private Sub Files_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPlayer.CheckedChanged, ChkEditor.CheckedChanged, chkScreenshots.CheckedChanged
        ' If the check was changed as a result of loading controls from settings
        If CancelEvent Then
            CancelEvent = False
            Exit Sub
        End If

        ' Only the controls of the box that raised the event are updated, matched by control name.
        Select Case DirectCast(sender, CheckBox).Name            ' The properties of the check box that fired the event
            Case ChkPlayer.Name
                PlayerEnabled = ChkPlayer.Checked
            Case ChkEditor.Name
                EditorEnabled = ChkEditor.Checked
            Case chkScreenshots.Name
                ShotEnabled = chkScreenshots.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Switches the player path box and its browse button together, and re-enabling shows the path
    ''' kept in iPlayer.
    ''' </summary>
    Private WriteOnly Property PlayerEnabled As Boolean
        Set(value As Boolean)
            txtPlayerPath.Enabled = value
            txtPlayerPath.ReadOnly = Not value
            cmdBrowsePlayer.Enabled = value
            If value Then
                txtPlayerPath.Text = iPlayer
            Else
                ' The box is disabled first, so tbox_TextChanged keeps the path in pPlayer for a
                ' later tick. SaveSettings stores an empty path while the box is unticked.
                txtPlayerPath.Text = DefaultText
            End If
        End Set
    End Property

    ''' <summary>
    ''' Switches the editor path box and its browse button together, and re-enabling shows the path
    ''' kept in iEditor.
    ''' </summary>
    Private WriteOnly Property EditorEnabled As Boolean
        Set(value As Boolean)
            txtEditorPath.Enabled = value
            txtEditorPath.ReadOnly = Not value
            cmdBrowseEditor.Enabled = value
            If value Then
                txtEditorPath.Text = iEditor
            Else
                ' The box is disabled first, so tbox_TextChanged keeps the path in pEditor for a
                ' later tick. SaveSettings stores an empty path while the box is unticked.
                txtEditorPath.Text = DefaultText
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the others, the screenshot box stays enabled and only becomes read-only. Unticking
    ''' resets its text to OutputDirectory(True), and ticking leaves the text as it is.
    ''' </summary>
    Private WriteOnly Property ShotEnabled As Boolean
        Set(value As Boolean)
            txtScreenshots.ReadOnly = Not value
            cmdScreenshots.Enabled = value
            If Not value Then txtScreenshots.Text = SnapShot.OutputDirectory(True)
        End Set
    End Property
#End Region

#Region "Button Handlers"
    ' Browses for a temp directory
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseTemp.Click
        ' Choosing the user-defined option first unlocks the text box through the radio handler
        ' before the new path is written.
        rbUserDefinedTemp.Checked = True
        Try
            Using dirBrowser As New FolderBrowserDialog
                With dirBrowser
                    .Description = "Browse and select desired temporary directory."
                    .ShowDialog()
                    ' A blank selection leaves the current path untouched.
                    If (.SelectedPath.Trim = "") Or IsNothing(.SelectedPath) Then Exit Sub

                    ' Joins the ktmp1 folder on, as iTempDirectory does when the path is stored.
                    txtTempPath.Text = Methods.AppendDirectory(.SelectedPath, "ktmp1")
                    txtTempPath.Focus()
                    ' Puts the caret at the start, so the beginning of a long path is in view.
                    txtTempPath.Select(0, 0)
                End With
            End Using
        Catch ex As Exception
            MyMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Gives either view or delete functionality to button depending on the name
    Private Sub btnViewClearTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click, btnViewTemp.Click
        ' One handler serves both buttons and picks the action by the button's name.
        Dim senderButton = DirectCast(sender, Button)
        Dim path As String = txtTempPath.Text ' Path

        Select Case senderButton.Name
            Case btnViewTemp.Name
                Methods.ProcessStarter(path)
            Case btnClear.Name
                Dim result As DialogResult
                ' Nothing is deleted unless the user answers Yes.
                result = MyMessageBox.Show(String.Format("Delete contents of directory '{0}'", path), "Clear Contents", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = Windows.Forms.DialogResult.Yes Then
                    Methods.ClearDirectory(path)
                End If
        End Select
    End Sub

    ' Enables or disables buttion if directory exists
    Private Sub txtTempPath_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTempPath.TextChanged
        ' Runs on each keystroke and also on every change made by code, such as when the system
        ' default option fills the box.
        Dim DirectoryExists As Boolean = Directory.Exists(txtTempPath.Text)
        btnClear.Enabled = DirectoryExists
        btnViewTemp.Enabled = DirectoryExists
    End Sub
#End Region

#Region "Save Changes"
    ''' <summary>
    ''' Set only by a successful OK, and FormClosing saves only when it is True.
    ''' </summary>
    Private SaveOnClose As Boolean = False

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' AndAlso stops at the first failing box, so only one message is shown and focus lands on
        ' that box. The order is editor, player, temp, then screenshots.
        If ProgramOK(txtEditorPath) AndAlso ProgramOK(txtPlayerPath) AndAlso _
            DirectoryOK(txtTempPath, DirectoryType.Temporary) AndAlso _
            DirectoryOK(txtScreenshots, DirectoryType.ScreenShot) Then
            SaveOnClose = True
            Me.Close()
        End If
    End Sub

    Private Sub cmdBrowseScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowseEditor.Click, cmdBrowsePlayer.Click, cmdScreenshots.Click
        ' The buttons are told apart by reference: the screenshot button picks a folder and the
        ' other two pick an .exe.
        If sender Is cmdScreenshots Then
            Using dirBrowser As New FolderBrowserDialog
                With dirBrowser
                    .ShowDialog(Me)
                    ' An empty selection leaves the box unchanged.
                    If Not .SelectedPath = "" Then txtScreenshots.Text = .SelectedPath
                End With
            End Using
        Else
            Dim fileBrowser As New OpenFileDialog
            With fileBrowser
                .RestoreDirectory = True
                .Filter = "Programs(*.exe)|*.exe"
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
                ' FileName is cleared, so a cancelled dialog gives an empty name and the path is
                ' left as it was.
                .FileName = ""
                If sender Is cmdBrowseEditor Then
                    .Title = "Select Default Script Editor"
                    .ShowDialog(Me)
                    ' pEditor updates both the kept path and the text box.
                    If Not fileBrowser.FileName = "" Then pEditor = fileBrowser.FileName
                ElseIf sender Is cmdBrowsePlayer Then
                    .Title = "Select Default File Player"
                    .ShowDialog(Me)
                    If Not fileBrowser.FileName = "" Then pPlayer = fileBrowser.FileName
                End If
            End With
        End If
    End Sub

    Private Sub LoadDefaults()
        ' Changing these controls raises their handlers, so the temp box gets the system path and
        ' is locked, and the three path boxes are disabled. None of this is saved until OK.
        rbSystemDefaultTemp.Checked = True
        ChkPlayer.Checked = False
        ChkEditor.Checked = False
        chkScreenshots.Checked = False
        Try
            ' Each default is looked up by setting name. A name that is not found gives Nothing,
            ' and reading DefaultValue then throws the NullReferenceException caught below, after
            ' the earlier assignments have already taken effect.
            chkOpenDir.Checked = My.Settings.Properties("sScreenShotShowWhenDone").DefaultValue
            nUpDnDelay.Value = My.Settings.Properties("sScreenDelay").DefaultValue
            nUpDnSizePct.Value = My.Settings.Properties("sScreenSizePct").DefaultValue
            chkShowExtPro.Checked = My.Settings.Properties("sShowExtPro").DefaultValue
            chkDeleteLgs.Checked = My.Settings.Properties("sDeleteLogs").DefaultValue
            chkShutDn.Checked = My.Settings.Properties("sShutDn").DefaultValue
            chkOverWriteOn.Checked = My.Settings.Properties("sOverWrite").DefaultValue
            chkPlaySound.Checked = My.Settings.Properties("sScreenPlaySound").DefaultValue
            chkShowCntDn.Checked = My.Settings.Properties("sScreenShowCntDn").DefaultValue
            dUpDnQuality.SelectedItem = My.Settings.Properties("sScreenShotQuality").DefaultValue.ToString
        Catch ex As NullReferenceException
            ' {3} is the form's Name, {2} a line break, {0} this method's name and {1} the
            ' message.
            Const msg As String = "Class: {3}{2}Method: {0}{2}Message: {1}"
            Dim _
                s As String = _
                    String.Format(msg, Reflection.MethodBase.GetCurrentMethod().Name, _
                                  "Property names may be incorrect!", vbCrLf, Name)
            MsgBox(s, MsgBoxStyle.Critical, "Error")
            Methods.ErrorLogger(ex, s)
        End Try
    End Sub

    Private Sub SaveSettings()
        ' Temp
        iTempDirectory = txtTempPath.Text
        My.Settings.schkSystemTmp = rbSystemDefaultTemp.Checked
        '' Screenshot
        My.Settings.sScreenShotChkd = chkScreenshots.Checked
        My.Settings.sScreenShotsPath = txtScreenshots.Text
        My.Settings.sScreenShotShowWhenDone = chkOpenDir.Checked
        My.Settings.sScreenSizePct = Convert.ToInt32(nUpDnSizePct.Value)
        My.Settings.sScreenDelay = Convert.ToInt32(nUpDnDelay.Value)
        My.Settings.sScreenPlaySound = chkPlaySound.Checked
        My.Settings.sScreenShowCntDn = chkShowCntDn.Checked
        '' Other
        My.Settings.sShowExtPro = chkShowExtPro.Checked
        My.Settings.sDeleteLogs = chkDeleteLgs.Checked
        My.Settings.sShutDn = chkShutDn.Checked
        My.Settings.sOverWrite = chkOverWriteOn.Checked
        '' Snapshots
        My.Settings.sScreenShotQuality = dUpDnQuality.SelectedItem.ToString

        ' An unticked box saves an empty path, even though pEditor still holds the earlier one.
        If Not ChkEditor.Checked Then
            My.Settings.sScriptEditor = ""
        Else
            My.Settings.sScriptEditor = pEditor
        End If

        ' The player follows the same rule as the editor above.
        If Not ChkPlayer.Checked Then
            My.Settings.sFilePlayer = ""
        Else
            My.Settings.sFilePlayer = pPlayer
        End If
    End Sub

    Private Sub Settings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Nothing is written when the form closes without a successful OK.
        If SaveOnClose Then
            SaveSettings()
            e.Cancel = False
        End If
    End Sub

    Private Sub cmdDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaults.Click
        LoadDefaults()
    End Sub
#End Region

#Region "Validation Handlers"
    Private Enum DirectoryType
        Temporary
        ScreenShot
    End Enum

    Private Function DirectoryOK(ByVal tboxDirectoryPath As TextBox, ByVal DirType As DirectoryType) As Boolean
        ' Known default directories are accepted as they are, without a path check.
        If DirType = DirectoryType.Temporary Then
            Select Case tboxDirectoryPath.Text
                Case Methods.GetTempDirectory(Methods.TempDirType.UserDefined, False), Methods.GetTempDirectory(Methods.TempDirType.SystemDefault, False)
                    Return True
            End Select
        ElseIf DirType = DirectoryType.ScreenShot Then
            Select Case tboxDirectoryPath.Text
                Case SnapShot.OutputDirectory(True), SnapShot.OutputDirectory(False)
                    Return True
            End Select
        End If
        Dim Reply As String() = {"", ""}
        ' Only E_AlreadyExists passes, and each other listed status gives its own message and
        ' title. A status not listed leaves both strings empty, and the check still fails.
        Select Case PathStatus.DirectoryCheck(tboxDirectoryPath.Text)
            Case PathStatus.Status.A_Empty
                Reply = {"Directory not entered or does not exists.", "Directory not found"}
            Case PathStatus.Status.B_DriveNotFound
                Reply = {"Drive does not exists", "Drive not found"}
            Case PathStatus.Status.C_PathTooLong
                Reply = {"Dir is too long.", "Dir to long"}
            Case PathStatus.Status.D_ContainsInvalidCharacter
                Reply = {"Dir contains one or more invalid charecter.", "Invalid Directory"}
            Case PathStatus.Status.E_AlreadyExists
                Return True
            Case PathStatus.Status.F_DoesNotExists
                Reply = {"Directory not entered or does not exists.", "File not found"}
        End Select
        ' Shows the message and moves focus to the box, so the user can correct it.
        MyMessageBox.Show(Reply(0), Reply(1), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        SendFoucusToTbox(tboxDirectoryPath)
        Return False
    End Function

    'Checks the file user input for errors
    Private Function ProgramOK(ByVal tboxProgramPath As TextBox) As Boolean
        ' A disabled box shows DefaultText, so an unticked program is accepted. For example, an
        ' unticked editor passes here, and SaveSettings then stores an empty path.
        If tboxProgramPath.Text = DefaultText Then Return True
        Dim Reply As String() = {"", ""}
        ' Uses the same mapping as DirectoryOK, but with PathCheck for a file path, and only
        ' E_AlreadyExists passes.
        Select Case PathStatus.PathCheck(tboxProgramPath.Text)
            Case PathStatus.Status.A_Empty
                Reply = {"Program not entered or does not exists.", "File not found"}
            Case PathStatus.Status.B_DriveNotFound
                Reply = {"Drive does not exists", "Drive not found"}
            Case PathStatus.Status.C_PathTooLong
                Reply = {"Path is too long.", "Path to long"}
            Case PathStatus.Status.D_ContainsInvalidCharacter
                Reply = {"Path contains one or more invalid charecter.", "Invalid Path"}
            Case PathStatus.Status.E_AlreadyExists
                Return True
            Case PathStatus.Status.F_DoesNotExists
                Reply = {"Program not entered or does not exists.", "File not found"}
        End Select
        MyMessageBox.Show(Reply(0), Reply(1), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        SendFoucusToTbox(tboxProgramPath)
        Return False
    End Function

    ''' <summary>
    ''' Set in Settings_Load just before a box is ticked, and cleared by Files_CheckedChanged when
    ''' it swallows that one event.
    ''' </summary>
    Private CancelEvent As Boolean = False
    Private Sub tbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditorPath.TextChanged, txtPlayerPath.TextChanged
        ' Copies typed text into pEditor or pPlayer, so the kept path follows the box while it is
        ' enabled.
        Dim tb = DirectCast(sender, TextBox)
        ' A disabled box shows DefaultText in place of the path, which is kept.
        If Not tb.Enabled Then Exit Sub
        Select Case tb.Name
            Case txtEditorPath.Name
                pEditor = tb.Text
            Case txtPlayerPath.Name
                pPlayer = tb.Text
        End Select

    End Sub
#End Region

End Class

End Namespace
