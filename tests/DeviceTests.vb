Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Portable devices (the Portable Devices tab, copying to a device and the device controls of frmNewPreset), with the device
''' stand-in Engines\WMDMCMD.exe answering for two devices kept as folders under WPD_DEVICES.
''' </summary>
Public Class DeviceTests

    ''' <summary>Starts the main window with two stand-in devices; work gets the form and the devices folder.</summary>
    Private Shared Sub WithDevices(ByVal work As Action(Of MainFrm, String))
        ' RunInFolder hands the body a folder, dir, and everything the tests make (devices, the
        ' second engine copies, the output folder and the clip) is put under it, so each test
        ' works on its own files.
        RunInFolder(Sub(dir)
                        ' Both preset files are deleted before and after the work. A preset saved
                        ' by one test, such as the device settings stored by
                        ' SaveStoresTheDeviceSettingsInThePreset, then cannot show up in the next
                        ' test.
                        Dim presetFiles() As String = {Presets.PresetFullPath(Presets.PresetTypes.xmlStaticPresets), Presets.PresetFullPath(Presets.PresetTypes.xmlUserPresets)}
                        ' The devices folder given to the device tool: each top folder is one
                        ' device and its subfolders are that device's folders.
                        Dim devs As String = Path.Combine(dir, "devs")
                        ' Three paths give two devices. "Portable Player" holds Music and Video
                        ' and "Second Phone" holds Movies; the tests expect these numbered 1 and 2
                        ' in that order.
                        For Each d As String In {"Portable Player/Music", "Portable Player/Video", "Second Phone/Movies"}
                            ' CreateDirectory also creates the missing parents, so the device
                            ' folder itself comes with its first subfolder.
                            Directory.CreateDirectory(Path.Combine(devs, d))
                        Next
                        ' The engine stand-ins sit beside the program (Methods.EnginesDir), which the test
                        ' runner shadow-copies without them. wpdDevices and ffmpegInfo start theirs as
                        ' "Engines\<tool>" from the working folder: Mono wants that name and Engines/<tool>,
                        ' as stubs/ has them.
                        Dim engines As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Engines")
                        ' EnginesDir with no argument is the engines folder itself. It must exist
                        ' before File.Copy can write the tools into it.
                        Directory.CreateDirectory(Methods.EnginesDir())
                        ' A second Engines folder inside dir, which the symbolic links made below
                        ' point into.
                        Directory.CreateDirectory(Path.Combine(dir, "Engines"))
                        For Each tool As String In {"WMDMCMD.exe", "ffmpeg.exe"}
                            ' Overwrite is on because the engines folder beside the program
                            ' outlives a single test and may still hold the tools from an earlier
                            ' one.
                            File.Copy(Path.Combine(engines, tool), Methods.EnginesDir(tool), True)
                            ' This copy has no overwrite flag, so it throws if this Engines folder
                            ' already holds the tool.
                            File.Copy(Path.Combine(engines, tool), Path.Combine(dir, "Engines", tool))
                            ' ln makes a link whose name is the literal "Engines\<tool>" (a
                            ' backslash is an ordinary file name character on Unix), pointing at
                            ' Engines/<tool>. WaitForExit ensures the link exists before the form
                            ' can start the tool, and UseShellExecute False runs ln directly.
                            Process.Start(New ProcessStartInfo("ln", String.Format("-s Engines/{0} 'Engines\{0}'", tool)) With {.UseShellExecute = False}).WaitForExit()
                        Next
                        ' Set before the main window starts, so the device tool it starts later
                        ' inherits WPD_DEVICES through the process environment and finds the two
                        ' devices.
                        Environment.SetEnvironmentVariable("WPD_DEVICES", devs)
                        Try
                            For Each f In presetFiles : File.Delete(f) : Next
                            ' Using disposes the default MainFrm instance at the end, so the next
                            ' test's access to My.MyProject.Forms.MainFrm builds a fresh window.
                            Using frm As MainFrm = My.MyProject.Forms.MainFrm
                                frm.Show()
                                ' DoEvents lets Load and the messages queued by Show run before
                                ' the test touches any control.
                                Application.DoEvents()
                                ' The tests work the controls of the Portable Devices tab, so that
                                ' tab is selected first, as a user would do.
                                frm.tabCtrlSettings.SelectedTab = frm.tpDevices
                                ' The sweeper starts before work, so it is running while work's
                                ' clicks sit in modal loops. Its list keeps filling after it is
                                ' returned and is read only once work is done.
                                Dim stray As List(Of String) = CloseStrayDialogs()
                                work(frm, devs)
                                ' Checked after work: a dialog that no step answered was already
                                ' closed, so the test gets past it, and its title now fails the
                                ' test.
                                Assert.Empty(stray)
                                ' The run's console listens to the module ConsoleData: it goes with this test's thread.
                                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot frm).ToList : f.Close() : Next
                            End Using
                        Finally
                            ' Cleared in Finally, even when the test fails, so that no later
                            ' test's device tool sees these folders.
                            Environment.SetEnvironmentVariable("WPD_DEVICES", Nothing)
                            For Each f In presetFiles : File.Delete(f) : Next
                        End Try
                    End Sub)
    End Sub

    ''' <summary>Acts on the next modal window with this title (message box or dialog), which would block the test.</summary>
    Private Shared Sub OnDialog(ByVal title As String, ByVal act As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread, also while a modal dialog pumps messages.
        ' Its handler can therefore act on a dialog while the PerformClick that opened it has not
        ' returned yet.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   ' Only the first open modal form whose caption matches exactly
                                   ' is used. The timer stops before act runs, so act runs once,
                                   ' even if act itself opens a further modal loop.
                                   If f.Modal AndAlso f.Text = title Then t.Stop() : act(f) : Exit For
                               Next
                           End Sub
        ' OnDialog must be called before the click that opens the dialog, because that click does
        ' not return until the dialog closes.
        t.Start()
    End Sub

    ''' <summary>A dialog no test step answers would block the test: one still open after 3-6 s is closed and named.</summary>
    Private Shared Function CloseStrayDialogs() As List(Of String)
        ' Titles of the dialogs the sweeper had to close.
        Dim stray As New List(Of String)
        Dim seen As Form = Nothing
        ' Every 3 s the last-opened modal form is compared with the one found on the previous
        ' tick.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 3000}
        AddHandler t.Tick, Sub()
                               Dim open As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                               ' The same form on two ticks in a row has been open for at least
                               ' one whole interval. For example, a box opened 1 s after the start
                               ' is noted at 3 s and closed at 6 s. A Cancel result makes its
                               ' ShowDialog return Cancel.
                               If open IsNot Nothing AndAlso open Is seen Then stray.Add(open.Text) : open.DialogResult = DialogResult.Cancel : open.Close()
                               ' seen is replaced on every tick, so a dialog that closes between
                               ' two ticks is never counted.
                               seen = open
                           End Sub
        t.Start()
        ' The list is handed back at once and filled later by the ticks.
        Return stray
    End Function

    ''' <summary>Closes the next message box with this title and notes that it came.</summary>
    Private Shared Sub Answer(ByVal title As String, ByVal result As DialogResult, ByVal seen As List(Of String))
        ' The title is noted when the box comes, not when the step is queued, so seen keeps the
        ' order in which the dialogs actually appeared.
        OnDialog(title, Sub(f)
                            seen.Add(title)
                            ' Setting DialogResult on a modal form closes it and makes its
                            ' ShowDialog return that value.
                            f.DialogResult = result
                        End Sub)
    End Sub

    ''' <summary>Raises a control's event through its protected On... method, as the control does for the user.</summary>
    Private Shared Sub Raise(ByVal target As Control, ByVal onMethod As String, ByVal e As EventArgs)
        ' The method is looked up with the argument's own type, so a CancelEventArgs finds
        ' OnValidating(CancelEventArgs). NonPublic is needed because the On... methods are
        ' protected.
        target.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>Detect Device, then the user's choice of a device in the list.</summary>
    Private Shared Sub PickDevice(ByVal detect As Button, ByVal list As ComboBox, ByVal device As String)
        ' Detect fills the device list.
        detect.PerformClick()
        ' Setting SelectedItem in code does not raise SelectionChangeCommitted, which Windows
        ' Forms raises only for a user's choice.
        list.SelectedItem = device
        ' It is raised by hand so the form reacts as it does to a device picked with the mouse.
        Raise(list, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    ''' <summary>The New Folder box: an empty name first (refused with a message), then the name, then OK (or the box's close).</summary>
    Private Shared Sub TypeNewFolder(ByVal name As String, ByVal seen As List(Of String), Optional ByVal ok As Boolean = True)
        ' This runs inside the New Folder box's modal loop. The steps queued here are served by
        ' their own timers while that loop pumps.
        OnDialog("New Folder Name", Sub(f)
                                        Dim box As MyInputBox = CType(f, MyInputBox)
                                        ' The empty name is tried first and the real name second.
                                        ' seen then gets ":True" (refused) followed by name &
                                        ' ":False".
                                        For Each text As String In {"", name}
                                            box.txtNewWpdFolder.Text = text
                                            ' The Error box is queued before Validating is raised,
                                            ' because the refusal shows it modally and would
                                            ' otherwise block Raise.
                                            If text = "" Then Answer("Error", DialogResult.OK, seen)
                                            Dim e As New CancelEventArgs
                                            Raise(box.txtNewWpdFolder, "OnValidating", e)
                                            ' e.Cancel is what Validating decided: True keeps the
                                            ' focus in the box, False lets the name through.
                                            seen.Add(text & ":" & e.Cancel)
                                        Next
                                        ' With ok False the box is closed after a name has passed,
                                        ' so the tests can check that closing makes no folder.
                                        If ok Then box.cmdOk.PerformClick() Else box.Close()
                                    End Sub)
    End Sub

    ''' <summary>
    ''' The output grid is the last DataGridView in grpOutput. Each test adds one clip, so its row
    ''' is row 0.
    ''' </summary>
    Private Shared Function Grid(ByVal frm As MainFrm) As DataGridView
        Return frm.grpOutput.Controls.OfType(Of DataGridView)().Last()
    End Function

    ''' <summary>Makes a one-second clip with the ffmpeg stand-in.</summary>
    Private Shared Function MakeClip(ByVal folder As String) As String
        Dim clip As String = Path.Combine(folder, "clip.mpg")
        ' ffmpeg's lavfi inputs make a 1 s 160x120 test picture at 25 fps and a 1 s sine tone.
        ' -shortest ends the file with the shorter stream, and -loglevel error keeps the output to
        ' errors. The path is passed unquoted.
        Using p As Process = Process.Start(New ProcessStartInfo(Methods.EnginesDir("ffmpeg.exe"), "-loglevel error -f lavfi -i testsrc=duration=1:size=160x120:rate=25 -f lavfi -i sine=duration=1 -shortest " & clip) With {.UseShellExecute = False})
            ' WaitForExit ensures the clip is complete before ItemsAdder reads it. The exit code
            ' is not checked.
            p.WaitForExit()
        End Using
        Return clip
    End Function

    ''' <summary>Adds the clip as a row with the settings on the tabs, runs Start! and waits until the row reports.</summary>
    Private Shared Sub EncodeToDevice(ByVal frm As MainFrm, ByVal dir As String)
        Dim outDir As String = Path.Combine(dir, "out")
        Directory.CreateDirectory(outDir)
        ' The encoded file goes to out, beside the clip, rather than to a folder outside the test
        ' folder.
        frm.cmbOutputPath.Text = outDir
        frm.ItemsAdder("clip.mpg", MakeClip(dir))
        ' The All Done box is queued before Start! and is closed whenever it comes.
        OnDialog("Encode_It - All Done!", Sub(f) f.Close())
        frm.cmdGo.PerformClick()
        Dim sw As Stopwatch = Stopwatch.StartNew
        ' The loop polls the row's Comments cell for up to 60 s. CStr of an unset cell is "", so
        ' it counts as not reported yet. DoEvents lets the encode's updates reach the grid.
        Do Until CStr(Grid(frm).Rows(0).Cells("Comments").Value) <> "" OrElse sw.Elapsed.TotalSeconds > 60
            Application.DoEvents()
            ' A timeout does not fail here: the caller's assertions on the row then do.
            Thread.Sleep(50)
        Loop
    End Sub

    ' ---- The Portable Devices tab ----

    <Fact>
    Public Sub DetectListsTheDevicesAndChoosingOneListsItsFolders()
        ' Devices are listed as "<number>: <name>", numbered from 1 in the order the tool gives
        ' them, after the "<Select Device>" entry. Choosing device 2 lists only its folder,
        ' Movies.
        WithDevices(Sub(frm, devs)
                        frm.chkSendToWpd.Checked = True
                        frm.rbMtp.Checked = True
                        PickDevice(frm.btnMtpSetup, frm.cmbDeviceList, "2: Second Phone")
                        Assert.Equal({"<Select Device>", "1: Portable Player", "2: Second Phone"}, frm.cmbDeviceList.Items.Cast(Of String))
                        Assert.Equal({"Movies"}, frm.cmbDevDir.Items.Cast(Of String))
                        Assert.True(frm.btnDeviceInfo.Enabled)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Run with ok True (OK pressed) and ok False (box closed). The validation steps are the same
    ''' in both runs, so seen is the same.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub NewFolderRefusesAnEmptyNameThenMakesTheFolderOnTheDevice(ByVal ok As Boolean)
        WithDevices(Sub(frm, devs)
                        frm.chkSendToWpd.Checked = True
                        frm.rbMtp.Checked = True
                        PickDevice(frm.btnMtpSetup, frm.cmbDeviceList, "1: Portable Player")
                        Dim seen As New List(Of String)
                        ' Queued before the button click, which blocks in the box's modal loop.
                        TypeNewFolder("Clips", seen, ok)
                        frm.btnNewMtpFolder.PerformClick()
                        Assert.Equal({"Error", ":True", "Clips:False"}, seen)
                        ' A box closed after its name passed makes no folder.
                        Assert.Equal(ok, Directory.Exists(Path.Combine(devs, "Portable Player", "Clips")))
                        ' A folder that was made becomes the chosen folder. When none is made the
                        ' list stays without a selection, Nothing.
                        Assert.Equal(If(ok, "Clips", Nothing), frm.cmbDevDir.SelectedItem)
                    End Sub)
    End Sub

    <Fact>
    Public Sub InfoButtonShowsTheDeviceInformation()
        WithDevices(Sub(frm, devs)
                        frm.chkSendToWpd.Checked = True
                        frm.rbMtp.Checked = True
                        PickDevice(frm.btnMtpSetup, frm.cmbDeviceList, "1: Portable Player")
                        Dim seen As New List(Of String)
                        ' The information box is answered before the click that shows it. seen
                        ' proves that it opened.
                        Answer("WPD Information", DialogResult.OK, seen)
                        frm.btnDeviceInfo.PerformClick()
                        Assert.Equal({"WPD Information"}, seen)
                    End Sub)
    End Sub

    ''' <summary>
    ''' The preset in use after start is "DVD NTSC Wide (16:9)", so Save asks about that one, and
    ''' Yes confirms it.
    ''' </summary>
    <Fact>
    Public Sub SaveStoresTheDeviceSettingsInThePreset()
        WithDevices(Sub(frm, devs)
                        frm.chkSendToWpd.Checked = True
                        frm.rbMtp.Checked = True
                        PickDevice(frm.btnMtpSetup, frm.cmbDeviceList, "1: Portable Player")
                        frm.cmbDevDir.SelectedItem = "Video"
                        Dim seen As New List(Of String)
                        Answer("Save Preset 'DVD NTSC Wide (16:9)'", DialogResult.Yes, seen)
                        frm.btnSaveWpdSettings.PerformClick()
                        ' The stored preset keeps each control by name with its value, as the
                        ' three Contains checks read it.
                        Dim wpd As String = Presets.GetPresetXml("DVD NTSC Wide (16:9)")
                        Assert.Contains("<ComboBox name=""cmbDeviceList"">1: Portable Player</ComboBox>", wpd)
                        Assert.Contains("<ComboBox name=""cmbDevDir"">Video</ComboBox>", wpd)
                        Assert.Contains("<RadioButton name=""rbMtp"">True</RadioButton>", wpd)
                    End Sub)
    End Sub

    ''' <summary>Save checks the device target first and says what is missing (CtrlValueOk).</summary>
    <Theory>
    <InlineData(False, False, Nothing, Nothing, "Device Path")>
    <InlineData(False, False, Nothing, "nowhere", "Device Path")>
    <InlineData(True, False, Nothing, Nothing, "Device not found!")>
    <InlineData(True, True, "<Select Device>", Nothing, "Select Device")>
    <InlineData(True, True, "1: Portable Player", Nothing, "Select Folder")>
    Public Sub MissingDeviceTargetIsReportedBeforeSaving(ByVal mtp As Boolean, ByVal detect As Boolean, ByVal device As String, ByVal mscPath As String, ByVal title As String)
        ' Each case names the message that Save shows first. MSC with no path or with a missing
        ' folder ("nowhere") gives Device Path; MTP without Detect gives Device not found!; the
        ' "<Select Device>" entry gives Select Device; a device with no folder chosen gives Select
        ' Folder.
        WithDevices(Sub(frm, devs)
                        frm.chkSendToWpd.Checked = True
                        frm.rbMtp.Checked = mtp
                        ' Both radio buttons are set, so the mode does not depend on the state the
                        ' form started in.
                        frm.rbMsc.Checked = Not mtp
                        If mscPath IsNot Nothing Then frm.txtMscPath.Text = Path.Combine(devs, mscPath)
                        If detect Then PickDevice(frm.btnMtpSetup, frm.cmbDeviceList, device)
                        Dim seen As New List(Of String)
                        Answer(title, DialogResult.OK, seen)
                        ' The save question is queued too, answered No. seen must hold only the
                        ' title, which shows that Save stopped before asking.
                        Answer("Save Preset 'DVD NTSC Wide (16:9)'", DialogResult.No, seen)
                        frm.btnSaveWpdSettings.PerformClick()
                        ' DoEvents runs any ticks still pending, so a late second dialog would be
                        ' recorded before the check.
                        Application.DoEvents()
                        Assert.Equal({title}, seen)
                    End Sub)
    End Sub

    ' ---- The device tool's answers, as wpdDevices reads them ----

    <Fact>
    Public Sub DeviceToolAnswersAreParsedIntoDevicesFoldersAndInformation()
        WithDevices(Sub(frm, devs)
                        ' A nested folder is added to see how deeper folders are listed.
                        Directory.CreateDirectory(Path.Combine(devs, "Portable Player", "Video", "Shows"))
                        Assert.Equal({"1: Portable Player", "2: Second Phone"}, wpdDevices.GetDevices)
                        ' Folders come back as paths relative to the device, joined with "/", with
                        ' "Video/Shows" listed after "Video".
                        Assert.Equal({"Music", "Video", "Video/Shows"}, wpdDevices.GetDirListing(1))
                        Assert.Equal({"Movies"}, wpdDevices.GetDirListing(2))
                        ' The information text is split into lines on CRLF, and empty lines are
                        ' dropped.
                        Dim info() As String = wpdDevices.devInfo(2).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                        Assert.Equal(4, info.Length)
                        Assert.Equal({"Name: Second Phone", "Location: " & Path.Combine(devs, "Second Phone")}, info.Take(2))
                        ' Capacity and free space depend on the disk the test runs on, so only the
                        ' labels are checked.
                        Assert.StartsWith("Capacity: ", info(2))
                        Assert.StartsWith("Free space: ", info(3))
                    End Sub)
    End Sub

    ''' <summary>The row keeps the copy destination set on the tab: an MSC folder ({0}), or device number, name and folder.</summary>
    <Theory>
    <InlineData(True, False, "MscDestPath:={0}±")>
    <InlineData(True, True, "MtpDeviceID:=2±MtpDeviceName:=Second Phone±MtpDestPath:=Movies±")>
    <InlineData(False, True, "")>
    Public Sub RowsKeepTheCopyDestination(ByVal send As Boolean, ByVal mtp As Boolean, ByVal expected As String)
        ' The cases: sending to an MSC folder keeps MscDestPath; sending to MTP keeps the device
        ' number, name and folder; with sending off, the row keeps none of them.
        WithDevices(Sub(frm, devs)
                        ' Sending is ticked first so the device is set up as it would be with
                        ' sending on. The case's real choice is set afterwards, before the row is
                        ' added.
                        frm.chkSendToWpd.Checked = True
                        frm.rbMtp.Checked = mtp
                        frm.rbMsc.Checked = Not mtp
                        frm.txtMscPath.Text = devs
                        If mtp Then PickDevice(frm.btnMtpSetup, frm.cmbDeviceList, "2: Second Phone") : frm.cmbDevDir.SelectedItem = "Movies"
                        frm.chkSendToWpd.Checked = send
                        frm.ItemsAdder("clip.mpg", MakeClip(devs))
                        ' Options holds "name:=value" entries separated by ±.
                        Dim options() As String = CStr(Grid(frm).Rows(0).Cells("Options").Value).Split("±"c)
                        ' Only the Msc and Mtp entries are kept and given back their ±, so they
                        ' compare with the expected strings as written, {0} being devs. Example:
                        ' "MtpDeviceID:=2±MtpDeviceName:=Second Phone±MtpDestPath:=Movies±". With
                        ' sending off the result is "".
                        Assert.Equal(String.Format(expected, devs), String.Concat(options.Where(Function(o) o.StartsWith("Msc") OrElse o.StartsWith("Mtp")).Select(Function(o) o & "±")))
                    End Sub)
    End Sub

    ' ---- Copy the encoded file to the device ----

    <Fact>
    Public Sub EncodedFileIsCopiedToTheMscFolderAndTheJobFolderRemoved()
        WithDevices(Sub(frm, devs)
                        ' The MSC target is an ordinary folder, here the Video folder of the first
                        ' device.
                        Dim msc As String = Path.Combine(devs, "Portable Player", "Video")
                        frm.cmbPresets.SelectedItem = "MPEG-4"
                        frm.chkSendToWpd.Checked = True
                        frm.rbMsc.Checked = True
                        frm.txtMscPath.Text = msc
                        ' The parent of devs is the test folder, so out and the clip sit beside
                        ' the devices.
                        EncodeToDevice(frm, Path.GetDirectoryName(devs))
                        Assert.StartsWith("Re-encode Done!", CStr(Grid(frm).Rows(0).Cells("Comments").Value))
                        ' The copy is the only encoded file left: the job folder went after it.
                        Dim encoded As String = "clip" & Methods.appendStr & ".mp4"
                        ' The search covers the whole test folder, out and the job folder
                        ' included, and must find exactly the copy in msc.
                        Assert.Equal({Path.Combine(msc, encoded)}, Directory.GetFiles(Path.GetDirectoryName(devs), encoded, SearchOption.AllDirectories))
                    End Sub)
    End Sub

    <Fact>
    Public Sub EncodedFileIsSentToTheMtpDeviceWithTheCopyCommand()
        WithDevices(Sub(frm, devs)
                        frm.cmbPresets.SelectedItem = "MPEG-4"
                        frm.chkSendToWpd.Checked = True
                        frm.rbMtp.Checked = True
                        ' Device 2 holds only Movies, which is then chosen as the target folder.
                        PickDevice(frm.btnMtpSetup, frm.cmbDeviceList, "2: Second Phone")
                        frm.cmbDevDir.SelectedItem = "Movies"
                        EncodeToDevice(frm, Path.GetDirectoryName(devs))
                        Dim copied As String = Path.Combine(devs, "Second Phone", "Movies", "clip" & Methods.appendStr & ".mp4")
                        ' The copy may finish after the row has reported, so the test waits up to
                        ' 10 more seconds for the file.
                        Dim sw As Stopwatch = Stopwatch.StartNew
                        Do Until File.Exists(copied) OrElse sw.Elapsed.TotalSeconds > 10
                            Thread.Sleep(50)
                        Loop
                        ' Under Mono the row then shows the progress tracer's failure (no WMI); the copy runs on.
                        Assert.True(File.Exists(copied), CStr(Grid(frm).Rows(0).Cells("Comments").Value))
                        ' Refresh is usable again once the copy has been handed off.
                        Assert.True(frm.btnRefresh.Enabled)
                    End Sub)
    End Sub

    ' ---- The device controls of the Create New Preset dialog ----

    <Fact>
    Public Sub NewPresetDialogSetsUpADeviceAndStoresItInThePreset()
        WithDevices(Sub(frm, devs)
                        ' The dialog is opened from the video tab, and MPEG-4 appears in the
                        ' dialog's title.
                        frm.tabCtrlSettings.SelectedTab = frm.tpVideoA
                        frm.cmbPresets.SelectedItem = "MPEG-4"
                        Dim seen As New List(Of String)
                        ' The caption must match exactly, with its two spaces before the preset
                        ' name.
                        OnDialog("Create New Preset  (MPEG-4)", Sub(f)
                                                                    Dim dlg As frmNewPreset = CType(f, frmNewPreset)
                                                                    dlg.chkSendToWpd.Checked = True
                                                                    dlg.rbMtp.Checked = True
                                                                    ' PickDevice works on the dialog's own device
                                                                    ' controls, just as on the main window's.
                                                                    PickDevice(dlg.btnMtpSetup, dlg.cmbDeviceList, "1: Portable Player")
                                                                    ' The folders of device 1 are listed before the new
                                                                    ' one is made, giving "Music", "Video" at the start
                                                                    ' of seen.
                                                                    seen.AddRange(dlg.cmbDevDir.Items.Cast(Of String))
                                                                    ' The New Folder and Information steps are queued
                                                                    ' from inside the dialog's tick. They are served
                                                                    ' while the dialog's modal loop pumps.
                                                                    TypeNewFolder("Clips", seen)
                                                                    dlg.btnNewMtpFolder.PerformClick()
                                                                    Answer("WPD Information", DialogResult.OK, seen)
                                                                    dlg.btnDeviceInfo.PerformClick()
                                                                    dlg.txtPresetName.Text = "Player"
                                                                    dlg.cmbVideoFormat.SelectedItem = "mp4"
                                                                    ' Saving under "Player" with mp4 closes the dialog,
                                                                    ' so the Add Preset click returns.
                                                                    dlg.btnSavePreset.PerformClick()
                                                                End Sub)
                        frm.btnAddPreset.PerformClick()
                        ' The order follows the steps: folder list, the empty name refused, the
                        ' name accepted, and the information box.
                        Assert.Equal({"Music", "Video", "Error", ":True", "Clips:False", "WPD Information"}, seen)
                        Assert.True(Directory.Exists(Path.Combine(devs, "Portable Player", "Clips")))
                        Dim wpd As String = Presets.GetPresetXml("Player")
                        Assert.Contains("<ComboBox name=""cmbDeviceList"">1: Portable Player</ComboBox>", wpd)
                        Assert.Contains("<ComboBox name=""cmbDevDir"">Clips</ComboBox>", wpd)
                    End Sub)
    End Sub
End Class
