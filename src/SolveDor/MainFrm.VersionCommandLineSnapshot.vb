' Handles the main form's version and GUID checks against downloaded data, preset and aspect-ratio
' menu actions, command-line switches at startup, screenshots, and background job runs. The
' snapshot handlers share the two snapshot buttons' enabled state: one click disables both, and
' the Done event turns them back on. For "RunAll", the background worker pushes each project
' selection onto the UI thread before running its job.
Imports System.ComponentModel
Namespace Encode_It
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    Friend Function HasSameGUID(ByVal reader As Data.DataReader) As Boolean
        'This function checks if _data.MyGUID matchs the GUID attached to the application checking this function
        Dim GUIDtpe As Type
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        GUIDtpe = GetType(System.Runtime.InteropServices.GuidAttribute)

        GetValue(reader, Data.DataItem.ItemIDs.ProductGUID)
        ' True only when the reader's ProductGUID value equals AppInfo.GUID exactly.
        Return AppInfo.GUID = GetValue(reader, Data.DataItem.ItemIDs.ProductGUID)

    End Function

    Friend Function OnlineVersionNewer(ByVal reader As Data.DataReader) As Boolean
        ' The Version constructor throws if the stored text is not a valid version string, so a
        ' malformed online value ends in an exception rather than False.
        Dim onlinever As New Version(GetValue(reader, Data.DataItem.ItemIDs.ProductVersion))
        ' Equal or older online versions both give False; only A_NewerThan_B counts.
        Return Versioning.Info.CompareAtoB(onlinever, AppInfo.version) = Versioning.Info.VersionCompare.A_NewerThan_B
    End Function

    Private Sub tsmiPresetDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiPresetDefault.Click
        Dim ActivePresetName As String = ActivePreset
        Dim msg As String = String.Format("Make '{0}' the default preset", ActivePresetName)
        Dim res As Windows.Forms.DialogResult = MessageBox.Show(msg, "Change Default Preset", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If res = Windows.Forms.DialogResult.Yes Then
            ' The setting changes only on Yes; No leaves the current default untouched.
            My.Settings.sDefaultPreset = ActivePreset
        End If

    End Sub

    Private Sub cmbAspectRatio_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAspectRatio.SelectionChangeCommitted
        Dim itm As String = cmbAspectRatio.SelectedItem.ToString

        ' Only the four NTSC/PAL frame presets react; any other active preset ignores the combo
        ' box.
        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                ' Each branch swaps within the same standard: for example, NTSC_Wide with "4:3"
                ' becomes NTSC_Full, and PAL_Full with "16:9" becomes PAL_Wide.
                If itm = "4:3" AndAlso ActivePresetIndex = frameJobType.A_NTSC_Wide Then
                    ActivePresetIndex = frameJobType.B_NTSC_Full
                ElseIf itm = "16:9" AndAlso ActivePresetIndex = frameJobType.B_NTSC_Full Then
                    ActivePresetIndex = frameJobType.A_NTSC_Wide
                ElseIf itm = "4:3" AndAlso ActivePresetIndex = frameJobType.C_PAL_Wide Then
                    ActivePresetIndex = frameJobType.D_PAL_Full
                ElseIf itm = "16:9" AndAlso ActivePresetIndex = frameJobType.D_PAL_Full Then
                    ActivePresetIndex = frameJobType.C_PAL_Wide
                End If
                ' The pattern is unanchored, so any item containing "16:9" or "4:3" counts as a
                ' match; anything else switches to E_MPEG2 after the swap above.
                If Not System.Text.RegularExpressions.Regex.IsMatch(itm, "16:9|4:3") Then
                    ActivePresetIndex = frameJobType.E_MPEG2
                End If
        End Select

    End Sub

    Protected Sub UpdateTitle(ByVal args As String)
        Text = String.Format("{0} - {1}", AppInfo.Name, args)
    End Sub

    Private Sub cMenu1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cMenu1.Opening
        ' Cancelling here keeps the context menu from opening when no file is selected.
        If LstFileNames.SelectedItems.Count <= 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub MainFrm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormNotLoaded = False
    End Sub

    Private Sub SendFeedbackToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendFeedbackToolStripMenuItem.Click
        Dim frm As New frmComments

        With frm
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog(Me)
        End With
    End Sub

    Private Property SnapShotBtnsEnabled() As Boolean
        Get
            ' Reports True only when both the menu item and the toolbar button are enabled; the
            ' setter always changes both together.
            Return ScreenShotToolStripMenuItem.Enabled And _
            tsBtnSnapShot.Enabled
        End Get
        Set(ByVal value As Boolean)
            tsBtnSnapShot.Enabled = value
            ScreenShotToolStripMenuItem.Enabled = value
        End Set
    End Property

    Private Sub CommandLineAnalyzer()
        Dim clsff As FileAssocation
        Dim CmdLnArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs()
        ' With no arguments, no switch is examined.
        If CmdLnArgs.Count >= 1 Then
            Dim restoreAllSwitch As String = CommandLnLst(CommandLnItems.ClaRestoreAll)
            Dim restoreSwitch As String = CommandLnLst(CommandLnItems.ClaRestore)
            ' Select Case True runs only the first matching branch, so /RestoreAll wins over
            ' /Restore when both are given. Settings are reset before the presets are
            ' rebuilt.
            Select Case True
                ' Contains compares whole arguments, so a switch must match its CommandLnLst text
                ' exactly.
                Case CmdLnArgs.Contains(restoreAllSwitch)
                    clsff = New FileAssocation(".kdp", "", "", "", True)
                    My.Settings.Reset()
                    CreateNewPreset(PresetTypes.xmlStaticPresets)
                    CreateNewPreset(PresetTypes.xmlUserPresets)
                    UpdateTitle(restoreAllSwitch)
                Case CmdLnArgs.Contains(restoreSwitch)
                    My.Settings.Reset()
                    CreateNewPreset(PresetTypes.xmlStaticPresets)
                    UpdateTitle(restoreSwitch)
            End Select

            ' Checked on its own, so this switch can be combined with either restore switch.
            If CmdLnArgs.Contains(CommandLnLst(6)) Then
                DoEnableDownload(Methods.CurDir())
            End If

        End If
        CmdLnArgs = Nothing
    End Sub

    ''' <summary>
    ''' Makes the store in SavetoDir hold the video-download setting. Its value stays as it is: only a
    ''' member's own address, which nothing here writes, passes Methods.uTubeDownloadEnabled.
    ''' </summary>
    Private Sub DoEnableDownload(ByVal SavetoDir As String)
        ' An existing entry is left as it is; the current directory is stored only when the lookup
        ' returns a setting with no name.
        If Data.KissData.GetSetting(Data.KissData.eSetting.YouTubeDownloadEmail).SettingName = "" Then
            Data.KissData.AddSetting(Data.KissData.eSetting.YouTubeDownloadEmail, SavetoDir)
        End If
    End Sub

    Private Sub ScreenShotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenShotToolStripMenuItem.Click, tsBtnSnapShot.Click
        ' Both snapshot controls stay disabled until SnapshotDone runs, so a second click can't
        ' start another capture.
        SnapShotBtnsEnabled = False
        Dim ss As New SnapShot(Me, My.Settings.sScreenDelay, 1, My.Settings.sScreenSizePct)
        ss.ImageQuality = SnapShot.ParseQualityToInt(My.Settings.sScreenShotQuality)
        ' Wired before Snap so the Done event is not missed.
        AddHandler ss.Done, AddressOf Me.SnapShotdone
        ss.ShowCountdDownWinodow = My.Settings.sScreenShowCntDn
        ss.PlaySound = My.Settings.sScreenPlaySound
        ss.Snap()
    End Sub

    Private Sub SnapShotdone(ByVal sender As Object)
        SnapShotBtnsEnabled = True
        Dim sp As SnapShot = CType(sender, SnapShot)
        If My.Settings.sScreenShotShowWhenDone Then
            ' Uses the shared LastSavedFilename rather than a value taken from the sender.
            ShowInExplorer(SnapShot.LastSavedFilename)
        End If
        ' Unhooking here stops a finished SnapShot from keeping a reference to the form.
        RemoveHandler sp.Done, AddressOf Me.SnapShotdone

    End Sub

    Private Sub projectSelector(ByVal dr As ToolStripMenuItem)
        ProjectItemClicked(dr, Nothing)
    End Sub

    Private Sub runJobsBGW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles runJobsBGW.DoWork
        ' e.Argument must be a string array holding the path at index 0 and the run mode at index
        ' 1; any other mode does nothing.
        Dim args() As String = CType(e.Argument, String())
        Dim path As String = args(0)
        Dim runMode As String = args(1)

        Select Case runMode
            Case "RunOne"
                A_RunJob(path)
            Case "RunAll"

                For Each dr As ToolStripMenuItem In tsmiProjects.DropDownItems
                    ' Invoke blocks until the UI thread has selected the project, so each A_RunJob
                    ' call runs against that project.
                    DG1.Invoke(New projectSelector_Invoker(AddressOf projectSelector), New Object() {dr})
                    A_RunJob(path)
                Next
        End Select
    End Sub

End Class
End Namespace
