Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml

''' <summary>
''' Settings tabs and presets. Each test starts the main window on preset files
''' made fresh from the resources (or on the files it writes first) and removes them afterwards.
''' </summary>
Public Class PresetTests
    ''' <summary>
    ''' One user preset named "Mine" that sets only the video bit rate to 3000. Tests that pass it
    ''' as userText expect 19 list entries instead of the 18 static ones, and they expect 3000 in
    ''' cmbVideoBitrate when "Mine" is chosen.
    ''' </summary>
    Private Const UserXml As String = "<?xml version=""1.0""?><!--User Preset Test--><Presets><Preset name=""Mine""><Video>" &
        "<ComboBox name=""cmbVideoBitrate"">3000</ComboBox></Video></Preset></Presets>"

    ''' <summary>
    ''' True gives the user preset path and False the static one. The tests use the same path both
    ''' to write a file before start and to read it back afterwards.
    ''' </summary>
    Private Shared Function PresetFile(ByVal user As Boolean) As String
        Return Presets.PresetFullPath(If(user, Presets.PresetTypes.xmlUserPresets, Presets.PresetTypes.xmlStaticPresets))
    End Function

    ''' <summary>Runs work on the started main window; staticText/userText are written as the preset files first.</summary>
    Private Shared Sub WithForm(ByVal work As Action(Of MainFrm), Optional ByVal staticText As String = Nothing, Optional ByVal userText As String = Nothing,
                                Optional ByVal startAnswers As List(Of String) = Nothing)
        RunInFolder(Sub(dir)
                        Try
                            ' Both files are removed before start, so a file whose text is Nothing
                            ' stays absent when the form loads. MissingPresetFilesAreMadeAtStart
                            ' relies on that to check that start-up rebuilds it.
                            For Each f In {PresetFile(False), PresetFile(True)} : File.Delete(f) : Next
                            If staticText IsNot Nothing Then File.WriteAllText(PresetFile(False), staticText)
                            If userText IsNot Nothing Then File.WriteAllText(PresetFile(True), userText)
                            ' The answering timer is armed before the form is created, so a prompt
                            ' raised during start-up (the restore question) is answered with Yes
                            ' and its caption recorded instead of blocking the test.
                            If startAnswers IsNot Nothing Then Answer(DialogResult.Yes, startAnswers)
                            ' The My.Forms default instance is disposed by Using, so the next read
                            ' of My.MyProject.Forms.MainFrm creates a new window;
                            ' DefaultPresetIsSelectedAtTheNextStart depends on this to simulate
                            ' restarts.
                            Using frm As MainFrm = My.MyProject.Forms.MainFrm
                                frm.Show()
                                ' Pumping the queued messages lets the handlers triggered by Show
                                ' finish before the test touches the controls.
                                Application.DoEvents()
                                work(frm)
                            End Using
                        Finally
                            ' Deleting again in Finally runs even when an assertion throws, so no
                            ' test ever sees the files another test wrote.
                            For Each f In {PresetFile(False), PresetFile(True)} : File.Delete(f) : Next
                        End Try
                    End Sub)
    End Sub

    ''' <summary>Acts on the next modal window (message box or dialog), which would block the test.</summary>
    Private Shared Function OnDialog(ByVal act As Action(Of Form)) As Timer
        ' A WinForms Timer ticks through the message loop, and a modal window runs its own loop,
        ' so the tick still fires while the caller is blocked inside ShowDialog. The 50 ms
        ' interval sets how often open forms are polled.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   ' Stopping before act makes the timer handle a single modal
                                   ' form once; a later tick cannot act on the same window again.
                                   ' The timer is returned so a caller that expects no dialog can
                                   ' stop it.
                                   If f.Modal Then t.Stop() : act(f) : Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it with that result. Each caption is added to
    ''' the list, so tests can assert which prompt appeared, for example "Save Preset 'MPEG-2'".
    ''' </summary>
    Private Shared Function Answer(ByVal result As DialogResult, ByVal captions As List(Of String)) As Timer
        Return OnDialog(Sub(f)
                            captions.Add(f.Text)
                            f.DialogResult = result
                        End Sub)
    End Function

    ''' <summary>A user's choice in a combo box: select, then raise SelectionChangeCommitted.</summary>
    Private Shared Sub Commit(ByVal cmb As ComboBox, ByVal item As String)
        cmb.SelectedItem = item
        ' Setting SelectedItem from code does not raise SelectionChangeCommitted, which WinForms
        ' raises only for a user's pick. Invoking the protected raiser by reflection runs the
        ' handlers that react only to real user choices.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cmb, {EventArgs.Empty})
    End Sub

    Private Shared Function PresetValue(ByVal user As Boolean, ByVal preset As String, ByVal control As String) As String
        ' The file is read from disk on each call, so the result shows what was saved, not what
        ' the tabs currently hold.
        Dim doc As New XmlDocument
        doc.Load(PresetFile(user))
        ' The preset is found by its name attribute, then any descendant with the given control
        ' name, e.g. Preset 'Phone' then txtVideoFmt. A missing match returns Nothing, which the
        ' start-up tests use to show that "Mine" is absent.
        Dim n As XmlNode = doc.SelectSingleNode(String.Format("/Presets/Preset[@name='{0}']//*[@name='{1}']", preset, control))
        Return If(n Is Nothing, Nothing, n.InnerText)
    End Function

    ' ---- Choose a preset ----

    <Fact>
    Public Sub ChoosingPresetsOfTwoFamiliesFillsTheTabs()
        WithForm(Sub(frm)
                     frm.cmbPresets.SelectedItem = "DVD PAL Wide (16:9)"
                     Assert.Equal({"720 x 576", "25.0", "6000", "15", "16:9", "PAL", "AC3", "2", "48000"},
                                  {frm.cmbResolution.Text, frm.txtFrameRate.Text, frm.cmbVideoBitrate.Text, frm.cmbGOP_Size.Text, frm.cmbAspectRatio.Text,
                                   frm.cmbStandard.Text, frm.cmbAudioCodec.Text, frm.cmbCHs.Text, frm.cmbSamplingFreq.Text})
                     frm.cmbPresets.SelectedItem = "MPEG-4"
                     Assert.Equal({"640 x 480", "29.97", "1500", "mp4", "MPEG-4", "AAC", "44100"},
                                  {frm.cmbResolution.Text, frm.txtFrameRate.Text, frm.cmbVideoBitrate.Text, frm.txtVideoFmt.Text, frm.txtVideoCodec.Text,
                                   frm.cmbAudioCodec.Text, frm.cmbSamplingFreq.Text})
                     ' Or on Booleans evaluates both sides, so the assertion passes only when both
                     ' the GOP size and the standard boxes are disabled after MPEG-4 is chosen.
                     Assert.False(frm.cmbGOP_Size.Enabled Or frm.cmbStandard.Enabled)
                 End Sub)
    End Sub

    ''' <summary>Every value of every static preset shows in the control of that name, or "ControlOff" disables it.</summary>
    <Fact>
    Public Sub EveryStaticPresetReadsIntoItsControls()
        WithForm(Sub(frm)
                     Dim doc As New XmlDocument
                     ' Expected values come from the embedded resource rather than the file on
                     ' disk, so a change in the resource is checked against what the form reads.
                     doc.LoadXml(My.Resources.Presets)
                     ' Each section element under a Preset (Video, Audio, WPD, Settings) is mapped
                     ' to the container whose direct children carry the control names. A section
                     ' missing from this map makes the lookup throw.
                     Dim pages As New Dictionary(Of String, Control) From {{"Video", frm.tpVideoA}, {"Audio", frm.tpAudio}, {"WPD", frm.tpDevices}, {"Settings", frm.grpProcessing}}
                     For Each preset As XmlNode In doc.SelectNodes("/Presets/Preset")
                         frm.cmbPresets.SelectedItem = preset.Attributes("name").Value
                         Assert.Equal(preset.Attributes("name").Value, frm.cmbPresets.Text)
                         For Each n As XmlNode In preset.SelectNodes("*/*")
                             Dim where As String = preset.Attributes("name").Value & "/" & n.Attributes("name").Value
                             Dim ctrl As Control = pages(n.ParentNode.Name).Controls(n.Attributes("name").Value)
                             ' The element name must equal the control's type name, e.g. a
                             ' ComboBox element must name a ComboBox. Controls(name) searches only
                             ' direct children, so a control nested deeper is reported as missing.
                             Assert.True(ctrl IsNot Nothing AndAlso ctrl.GetType.Name = n.Name, where)
                             If n.InnerText = "ControlOff" Then
                                 Assert.False(ctrl.Enabled, where)
                             ElseIf TypeOf ctrl Is CheckBox Then
                                 ' Boolean.ToString gives "True" or "False", so check box values
                                 ' in the file must use exactly those spellings. Appending where
                                 ' to both sides puts the preset and control name into the failure
                                 ' message.
                                 Assert.Equal(n.InnerText & where, CType(ctrl, CheckBox).Checked.ToString & where)
                             ElseIf TypeOf ctrl Is RadioButton Then
                                 Assert.Equal(n.InnerText & where, CType(ctrl, RadioButton).Checked.ToString & where)
                             Else
                                 Assert.Equal(n.InnerText & where, ctrl.Text & where)
                             End If
                         Next
                     Next
                 End Sub)
    End Sub

    ' ---- Edit the settings on the tabs ----

    <Fact>
    Public Sub StandardSwitchMovesTheDvdPresetToTheOtherFamily()
        WithForm(Sub(frm)
                     ' The window starts on "DVD NTSC Wide (16:9)". Committing PAL is expected to
                     ' switch the preset to its PAL counterpart and to load 720 x 576 at 25.0.
                     Commit(frm.cmbStandard, "PAL")
                     Assert.Equal({"DVD PAL Wide (16:9)", "720 x 576", "25.0"}, {frm.cmbPresets.Text, frm.cmbResolution.Text, frm.txtFrameRate.Text})
                 End Sub)
    End Sub

    <Fact>
    Public Sub Mp2AudioIsSetToTwoChannels()
        WithForm(Sub(frm)
                     ' After choosing MPEG-2, committing 6 channels is expected to be set back to
                     ' 2.
                     frm.cmbPresets.SelectedItem = "MPEG-2"
                     Commit(frm.cmbCHs, "6")
                     Assert.Equal("2", frm.cmbCHs.Text)
                 End Sub)
    End Sub

    <Theory>
    <InlineData("1:1 Copy", "Quality - 1:1 Copy")>
    <InlineData("Same Quality", "Quality - Source Quality")>
    <InlineData("10", "Quality - Constant Q")>
    <InlineData("3000", "Quality - Bitrate (kbps)")>
    Public Sub VideoBitrateChoiceNamesItsQualityMode(ByVal bitrate As String, ByVal label As String)
        WithForm(Sub(frm)
                     frm.cmbVideoBitrate.SelectedItem = bitrate
                     Assert.Equal(label, frm.lblBitrate.Text)
                     ' Only the 1:1 Copy choice disables the frame rate box; the other three leave
                     ' it enabled.
                     Assert.Equal(bitrate <> "1:1 Copy", frm.txtFrameRate.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AudioCopyAndDeinterlaceSwitchTheirDependentControls()
        WithForm(Sub(frm)
                     frm.cmbAudioBitrate.SelectedItem = "1:1 Copy"
                     ' Copying the audio disables codec, channels and sampling rate; a real bit
                     ' rate such as 192 enables all three again.
                     Assert.False(frm.cmbAudioCodec.Enabled Or frm.cmbCHs.Enabled Or frm.cmbSamplingFreq.Enabled)
                     frm.cmbAudioBitrate.SelectedItem = "192"
                     Assert.True(frm.cmbAudioCodec.Enabled And frm.cmbCHs.Enabled And frm.cmbSamplingFreq.Enabled)
                     frm.chkDnrlce.Checked = True
                     Assert.True(frm.cmbFieldOrder.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SyncedCropAndPadSidesFollowEachOther()
        WithForm(Sub(frm)
                     frm.chkSyncCrop.Checked = True : frm.chkSyncPad.Checked = True
                     ' With both sync boxes on, each side copies to its opposite side: crop top 10
                     ' goes to bottom, crop right 4 goes to left, pad bottom 16 goes to top and
                     ' pad left 8 goes to right. NumericUpDown.Value is Decimal, hence the D
                     ' literals.
                     frm.upDnCropTop.Value = 10 : frm.upDnCropRight.Value = 4
                     frm.upDnPadBtm.Value = 16 : frm.UpDnPadLeft.Value = 8
                     Assert.Equal({10D, 4D, 16D, 8D}, {frm.upDnCropBtm.Value, frm.upDnCropLeft.Value, frm.UpDnPadTop.Value, frm.upDnPadRight.Value})
                 End Sub)
    End Sub

    ''' <summary>Pad Before Resize keeps its own setting and leaves the crop choice as it was.</summary>
    <Fact>
    Public Sub PadBeforeResizeLeavesTheCropChoice()
        WithForm(Sub(frm)
                     ' My.Settings is shared by every test in the process, so the check box is set
                     ' back at the end to restore cPadBeforeResize.
                     Dim crop As Boolean = My.Settings.cCropFirst
                     Dim before As Boolean = frm.CheckBox1.Checked
                     frm.CheckBox1.Checked = Not before
                     Assert.Equal({crop, Not before}, {My.Settings.cCropFirst, My.Settings.cPadBeforeResize})
                     frm.CheckBox1.Checked = before
                 End Sub)
    End Sub

    ''' <summary>Crop and pad sizes must be even: an odd one shows an error, goes back to 0 and keeps the focus.</summary>
    <Theory>
    <InlineData("upDnCropTop", 7, "Crop Error")>
    <InlineData("upDnCropRight", 9, "Crop Error")>
    <InlineData("upDnCropBtm", 8, Nothing)>
    <InlineData("UpDnPadTop", 5, "Pad Error")>
    <InlineData("upDnPadRight", 6, Nothing)>
    Public Sub CropAndPadSizesMustBeEven(ByVal name As String, ByVal value As Integer, ByVal errorCaption As String)
        WithForm(Sub(frm)
                     ' Find searches the page recursively, because the up-down boxes are not its
                     ' direct children.
                     Dim upDn As NumericUpDown = CType(frm.tpaVideoB.Controls.Find(name, True)(0), NumericUpDown)
                     upDn.Value = value
                     Dim captions As New List(Of String)
                     ' A dialog is answered only for odd values; an even value is expected to show
                     ' no dialog, leaving captions empty.
                     If errorCaption IsNot Nothing Then Answer(DialogResult.OK, captions)
                     Dim e As New CancelEventArgs
                     ' Validating normally runs only when focus leaves the control, so it is
                     ' raised by reflection. Cancel set to True keeps the focus, which is how the
                     ' odd value is refused.
                     GetType(Control).GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(upDn, {e})
                     Assert.Equal(errorCaption IsNot Nothing, e.Cancel)
                     ' Odd values such as 7 go back to 0 with one caption recorded; even values
                     ' such as 8 stay as set.
                     Assert.Equal(If(errorCaption Is Nothing, value, 0), CInt(upDn.Value))
                     Assert.Equal(If(errorCaption Is Nothing, {}, {errorCaption}), captions.ToArray)
                 End Sub)
    End Sub

    ' ---- Create a new preset ----

    <Fact>
    Public Sub NewPresetIsWrittenToTheUserFileAndSelected()
        WithForm(Sub(frm)
                     frm.cmbPresets.SelectedItem = "MPEG-4"
                     ' The handler is armed before the click because PerformClick opens the
                     ' new-preset dialog modally and returns only after the dialog closes.
                     OnDialog(Sub(f)
                                  Dim dlg As frmNewPreset = CType(f, frmNewPreset)
                                  dlg.txtPresetName.Text = "Phone"
                                  dlg.cmbVideoFormat.SelectedItem = "avi"
                                  dlg.btnSavePreset.PerformClick()
                              End Sub)
                     frm.btnAddPreset.PerformClick()
                     Assert.Equal({"Phone", "avi"}, {frm.cmbPresets.Text, frm.txtVideoFmt.Text})
                     ' The new preset takes the dialog's format but keeps the other tab values of
                     ' the preset active before the click, here MPEG-4's bit rate 1500 and Keep
                     ' DAR checked.
                     Assert.Equal({"avi", "1500", "True"}, {PresetValue(True, "Phone", "txtVideoFmt"), PresetValue(True, "Phone", "cmbVideoBitrate"),
                                                        PresetValue(True, "Phone", "chkKeepDAR")})
                     ' The dialog's own format box is gone from the page: other presets reach the main one again.
                     frm.cmbPresets.SelectedItem = "DVD NTSC Wide (16:9)"
                     Assert.Equal("mpg", frm.txtVideoFmt.Text)
                 End Sub)
    End Sub

    ' ---- Save the current settings into the active preset ----

    <Fact>
    Public Sub SavingWritesTheTabsIntoTheActivePresetFile()
        WithForm(Sub(frm)
                     frm.cmbPresets.SelectedItem = "MPEG-2"
                     frm.cmbVideoBitrate.SelectedItem = "3000"
                     Dim captions As New List(Of String)
                     Answer(DialogResult.Yes, captions)
                     ' Saving asks for confirmation first; the Yes answer lets the write proceed,
                     ' and the captions check proves exactly one prompt appeared.
                     frm.tsMnuPresetSave.PerformClick()
                     Assert.Equal({"Save Preset 'MPEG-2'"}, captions.ToArray)
                     Assert.Equal("3000", PresetValue(False, "MPEG-2", "cmbVideoBitrate"))
                     frm.cmbPresets.SelectedItem = "MPEG-4"
                     ' Leaving MPEG-2 and choosing it again reloads it, so the 3000 seen
                     ' afterwards comes from the saved preset rather than a leftover control
                     ' value.
                     frm.cmbPresets.SelectedItem = "MPEG-2"
                     Assert.Equal("3000", frm.cmbVideoBitrate.Text)
                 End Sub)
    End Sub

    ' ---- Delete a user preset ----

    <Fact>
    Public Sub DeletingAUserPresetRemovesItFromListAndFile()
        WithForm(Sub(frm)
                     frm.cmbPresets.SelectedItem = "Mine"
                     Assert.Equal("3000", frm.cmbVideoBitrate.Text)
                     Answer(DialogResult.Yes, New List(Of String))
                     frm.tsMnuPresetDelete.PerformClick()
                     ' After deletion the list falls back to "Ad Scan Only" with only the 18
                     ' static presets left, and the user file is rewritten without "Mine".
                     Assert.Equal({"Ad Scan Only", "18"}, {frm.cmbPresets.Text, CStr(frm.cmbPresets.Items.Count)})
                     Assert.DoesNotContain("Mine", File.ReadAllText(PresetFile(True)))
                 End Sub, userText:=UserXml)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub StaticPresetsCannotBeDeleted(ByVal byMenu As Boolean)
        WithForm(Sub(frm)
                     frm.cmbPresets.SelectedItem = "MPEG-2"
                     Dim captions As New List(Of String)
                     ' The timer is kept so it can be stopped afterwards; no dialog is expected,
                     ' and a running timer could otherwise answer a dialog later in the test.
                     Dim t As Timer = Answer(DialogResult.Yes, captions)
                     If byMenu Then
                         frm.tsMnuPresetDelete.PerformClick()
                     Else
                         ' Both routes are tried: the menu item, and the Delete key raised on the
                         ' preset box through its protected OnKeyDown.
                         GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.cmbPresets, {New KeyEventArgs(Keys.Delete)})
                     End If
                     ' Pumping messages gives any prompt time to appear before the assertion that
                     ' captions stayed empty.
                     Application.DoEvents()
                     t.Stop()
                     Assert.Empty(captions)
                     Assert.Equal(18, frm.cmbPresets.Items.Count)
                 End Sub)
    End Sub

    ' ---- Set the default preset ----

    <Fact>
    Public Sub DefaultPresetIsSelectedAtTheNextStart()
        ' The default preset lives in shared settings, so its old value is put back in Finally
        ' even when an assertion fails.
        Dim old As String = My.Settings.sDefaultPreset
        Try
            WithForm(Sub(frm)
                         frm.cmbPresets.SelectedItem = "Mine"
                         Answer(DialogResult.Yes, New List(Of String))
                         frm.tsmiPresetDefault.PerformClick()
                         Assert.Equal("Mine", My.Settings.sDefaultPreset)
                         ' Closing lets the Using block dispose the window, so the next access
                         ' creates a fresh window that reads the saved default at start.
                         frm.Close()
                         Using again As MainFrm = My.MyProject.Forms.MainFrm
                             again.Show()
                             Assert.Equal({"Mine", "3000"}, {again.cmbPresets.Text, again.cmbVideoBitrate.Text})
                             ' The default is read into the full bit rate list, which gains no extra entry.
                             Assert.Equal(207, again.cmbVideoBitrate.Items.Count)
                             ' Deleting the default preset leaves a name the next start cannot find.
                             Answer(DialogResult.Yes, New List(Of String))
                             ' "Mine" is deleted on the second window, so the third start can no
                             ' longer find the saved default name.
                             again.tsMnuPresetDelete.PerformClick()
                         End Using
                         Using third As MainFrm = My.MyProject.Forms.MainFrm
                             third.Show()
                             ' With the default name missing, start-up selects "DVD NTSC Wide
                             ' (16:9)".
                             Assert.Equal("DVD NTSC Wide (16:9)", third.cmbPresets.Text)
                         End Using
                     End Sub, userText:=UserXml)
        Finally
            My.Settings.sDefaultPreset = old
        End Try
    End Sub

    ' ---- Options > Load Defaults ----

    <Fact>
    Public Sub LoadDefaultsResetsSettingsAndStaticPresetsButKeepsUserPresets()
        WithForm(Sub(frm)
                     frm.cmbPresets.SelectedItem = "MPEG-2"
                     ' The static file given here has MPEG-2 at 3000 instead of 5000, so seeing
                     ' 3000 shows the form read the file on disk rather than the resource.
                     Assert.Equal("3000", frm.cmbVideoBitrate.Text)
                     My.Settings.sDefaultPreset = "Mine"
                     frm.ClearAllSettingsToolStripMenuItem.PerformClick()
                     Assert.Equal("DVD NTSC Wide (16:9)", My.Settings.sDefaultPreset)
                     ' Load Defaults is expected to rewrite the static file from the resource
                     ' (back to 5000), reset the default name and the tabs, and leave the user
                     ' file with "Mine" at 3000.
                     Assert.Equal("5000", PresetValue(False, "MPEG-2", "cmbVideoBitrate"))
                     Assert.Equal("3000", PresetValue(True, "Mine", "cmbVideoBitrate"))
                     Assert.Equal({"DVD NTSC Wide (16:9)", "720 x 480", "6000"}, {frm.cmbPresets.Text, frm.cmbResolution.Text, frm.cmbVideoBitrate.Text})
                 End Sub, My.Resources.Presets.Replace("<ComboBox name=""cmbVideoBitrate"">5000<", "<ComboBox name=""cmbVideoBitrate"">3000<"), UserXml)
    End Sub

    ' ---- Preset files at start ----

    ''' <summary>A missing Presets.kps is made from the resources without losing the user file beside it.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub MissingPresetFilesAreMadeAtStart(ByVal userFileThere As Boolean)
        WithForm(Sub(frm)
                     ' The static file is always absent here, so 18 presets and MPEG-2 at 5000
                     ' show it was rebuilt from the resource. The extra entry when the user file
                     ' exists (19) shows that file was kept.
                     Assert.Equal(If(userFileThere, 19, 18), frm.cmbPresets.Items.Count)
                     Assert.Equal("5000", PresetValue(False, "MPEG-2", "cmbVideoBitrate"))
                     Assert.Equal(If(userFileThere, "3000", Nothing), PresetValue(True, "Mine", "cmbVideoBitrate"))
                 End Sub, userText:=If(userFileThere, UserXml, Nothing))
    End Sub

    <Fact>
    Public Sub DamagedPresetFileIsRestoredWhenTheUserAgrees()
        ' The captions list is passed as startAnswers, so the restore prompt raised during
        ' start-up is answered with Yes.
        Dim captions As New List(Of String)
        WithForm(Sub(frm)
                     Assert.Equal(18, frm.cmbPresets.Items.Count)
                     Assert.Equal("5000", PresetValue(False, "MPEG-2", "cmbVideoBitrate"))
                 End Sub, staticText:="<Presets><Preset name=", startAnswers:=captions)
        ' The caption is checked only after the window is closed and both files are removed,
        ' because the list belongs to this test.
        Assert.Equal({AppInfo.Name & " Preset Restore"}, captions.ToArray)
    End Sub

    <Fact>
    Public Sub DamagedUserPresetFileIsKeptWhenTheUserDeclines()
        Dim captions As New List(Of String)
        ' The No answer is armed before WithForm, so the timer is already polling when start-up
        ' finds the damaged user file and asks whether to restore it.
        Answer(DialogResult.No, captions)
        WithForm(Sub(frm)
                     Assert.Equal(18, frm.cmbPresets.Items.Count)
                     ' Declining leaves the damaged user text unchanged on disk, and only the 18
                     ' static presets load.
                     Assert.Equal("<Presets><Preset name=", File.ReadAllText(PresetFile(True)))
                 End Sub, userText:="<Presets><Preset name=")
        Assert.Equal({AppInfo.Name & " Preset Restore"}, captions.ToArray)
    End Sub
End Class
