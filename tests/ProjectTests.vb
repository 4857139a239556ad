Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32

''' <summary>
''' Projects and the command line: new, switch, remove, open and save .kdp, arguments,
''' switches, a second start, drag and drop, the file association and exit.
''' </summary>
Public Class ProjectTests
    ''' <summary>
    ''' Row template for one .kdp line; String.Format puts the same name into every {0}, so name "a"
    ''' gives FullPath /media/a.mpg and Filename a, and every row starts as Clip=1.
    ''' </summary>
    Private Const Row As String = "<Clip=1><FullPath=/media/{0}.mpg><ClipDurInSecs=0><JobType=0><Filename={0}><DUR=00:00:02>" &
        "<CropPadSize=-s 720x480><Resolution=720 x 480><AR=16:9><FPS=29.97><BR(v)=8000><GOP=15><Hi-Q=True><DIL=Off>" &
        "<2-Pass=False>< - | += Off | Off><Codec=AC3><KHz=48000><BR(a)=192><CHs=2><Encode=True><- Ad(s)=False>" &
        "<Demux=False><Options=vFormat:=dvd±vCodec:=mpeg2video±>"
    ''' <summary>
    ''' Columns that the /Show switches can reveal; SwitchesAreReadAtStart checks their visibility
    ''' in this order and then GOP, so each expected list must follow the same order.
    ''' </summary>
    Private Shared ReadOnly DiagnosticCols As String() = {"FullPath", "ClipDurInSecs", "JobType", "CropPadSize", "Options"}

    ''' <summary>A .kdp text: the header (none when version is Nothing), then one row per name.</summary>
    Private Shared Function Kdp(ByVal version As String, ParamArray ByVal names() As String) As String
        ' With version Nothing the text starts straight with a row, like a file that has no
        ' header; Kdp("1", "a") gives "<FileVersion=1>", CRLF, then row a.
        Dim text As String = If(version Is Nothing, "", "<FileVersion=" & version & ">" & vbCrLf)
        ' Each name adds one row ending in CRLF, so two names give two row lines, and a version
        ' with no names gives the header alone.
        For Each n As String In names : text &= String.Format(Row, n) & vbCrLf : Next
        Return text
    End Function

    Private Shared Function Grid(ByVal frm As MainFrm) As DataGridView
        ' Single throws unless grpOutput holds exactly one grid, so these tests rely on only the
        ' active project's grid sitting in the group box; switching projects changes which grid
        ' that is.
        Return frm.grpOutput.Controls.OfType(Of DataGridView).Single
    End Function

    ''' <summary>The command line My.Application hands the program, as a start with these arguments gives.</summary>
    Private Shared Sub SetArgs(ParamArray ByVal args() As String)
        ' Writes the non-public InternalCommandLine property of ConsoleApplicationBase on the
        ' running application object by reflection; called with no arguments it sets an empty
        ' collection.
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(My.MyProject.Application, New ReadOnlyCollection(Of String)(args))
    End Sub

    ''' <summary>
    ''' Starts the main window with these arguments (a .kdp name is taken in the test folder, where
    ''' prepare writes first) and runs work on it.
    ''' </summary>
    Private Shared Sub WithForm(ByVal work As Action(Of MainFrm, String), Optional ByVal args As String() = Nothing,
                                Optional ByVal prepare As Action(Of String) = Nothing)
        RunInFolder(Sub(dir)
                        ' The two settings the tests change are saved here so the Finally puts
                        ' them back even when an assertion fails; otherwise a hidden column or a
                        ' recent-folder list would carry into the next test.
                        Dim hidden As String = My.Settings.sHiddenCols, src As String = My.Settings.SrcMRU
                        Try
                            ' prepare runs before the command line is set and before the form is
                            ' made, so the files and settings it writes are in place when MainFrm
                            ' starts and reads them.
                            If prepare IsNot Nothing Then prepare(dir)
                            ' Only arguments ending in .kdp are joined to the folder, so "one.kdp"
                            ' becomes dir/one.kdp while "/ShowCPR" passes unchanged; args Nothing
                            ' gives an empty command line.
                            SetArgs(If(args, {}).Select(Function(a) If(a.EndsWith(".kdp"), Path.Combine(dir, a), a)).ToArray)
                            ' Forms.MainFrm is the default instance, created when there is none;
                            ' Using disposes it at the end, so the next access builds a fresh
                            ' form, which the Exit test uses for its next start.
                            Using frm As MainFrm = My.MyProject.Forms.MainFrm
                                frm.Show()
                                ' Handles the messages queued by Show before work starts asserting
                                ' on the form.
                                Application.DoEvents()
                                work(frm, dir)
                            End Using
                        Finally
                            ' Clears the command line so a later test that passes no arguments
                            ' does not see this test's.
                            SetArgs()
                            My.Settings.sHiddenCols = hidden : My.Settings.SrcMRU = src
                        End Try
                    End Sub)
    End Sub

    ''' <summary>Saved settings that hide the GOP column.</summary>
    Private Shared Sub HideGop(ByVal dir As String)
        ' The form reads this setting when it starts and hides GOP; /Restore and /RestoreAll are
        ' expected to make GOP visible again. It takes dir only so it fits WithForm's prepare.
        My.Settings.sHiddenCols = "<HiddenCols>" & vbCrLf & "HiddenCol1:=GOP±" & vbCrLf & "</HiddenCols>"
    End Sub

    ''' <summary>Writes one.kdp (rows a and b) and two.kdp (row c) of the program's version.</summary>
    Private Shared Sub TwoFiles(ByVal dir As String)
        ' Both files carry the running program's version in their header, so opening them imports
        ' without the "Import Project" question.
        File.WriteAllText(Path.Combine(dir, "one.kdp"), Kdp(AppInfo.version.ToString, "a", "b"))
        File.WriteAllText(Path.Combine(dir, "two.kdp"), Kdp(AppInfo.version.ToString, "c"))
    End Sub

    ''' <summary>
    ''' Answers each modal window: types fileName into a file dialog's name box and clicks button.
    ''' The captions seen are kept.
    ''' </summary>
    Private Class Answerer
        ''' <summary>
        ''' Gets the text of each modal form on every tick it is seen, so a dialog closed by its
        ''' click adds one caption; the tests compare this with exact lists.
        ''' </summary>
        Public Captions As New List(Of String)
        ''' <summary>
        ''' Button and FileName are public fields so a test can change the answer between two clicks
        ''' while the same timer keeps running.
        ''' </summary>
        Public Button As String
        Public FileName As String
        Public Sub New(ByVal button As String, Optional ByVal fileName As String = Nothing)
            Me.Button = button : Me.FileName = fileName
            ' A UI timer, ticking every 50 ms; its ticks are handled inside a modal dialog's
            ' message loop, which is when the dialog is open to be found.
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   ' ToList copies the open forms first, because clicking a button
                                   ' closes a form and changes Application.OpenForms during the
                                   ' loop.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                       Captions.Add(f.Text)
                                       ' Only plain ComboBox instances are filled, not derived
                                       ' types, and any box whose text holds "(*." is skipped as a
                                       ' file-type list; message boxes have no combo boxes, so a
                                       ' Nothing FileName sets nothing there.
                                       For Each box As ComboBox In f.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType Is GetType(ComboBox) AndAlso Not c.Text.Contains("(*."))
                                           box.Text = Me.FileName
                                       Next
                                       ' Removes the '&' of access keys before comparing, so a
                                       ' button shown as "&Yes" matches "Yes"; First throws when
                                       ' no button carries that text.
                                       f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = Me.Button).PerformClick()
                                   Next
                               End Sub
            t.Start()
        End Sub
    End Class

    ' ---- New project, switch projects, remove the active project ----

    <Fact>
    Public Sub NewProjectsAreSwitchedAndRemovedUntilOneStays()
        WithForm(Sub(frm, dir)
                     ' The form starts with one project; New adds a second and makes it the active
                     ' one.
                     frm.NewProjectTsmi.PerformClick()
                     Dim items As ToolStripItemCollection = frm.tsmiProjects.DropDownItems
                     Assert.Equal({"Project-(1)", "Project-(2)"}, items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                     ' Each project's menu item holds that project's grid in Tag, so the active
                     ' project is the item whose Tag is the grid now in grpOutput.
                     Assert.Same(items(1).Tag, Grid(frm))
                     Assert.Contains("Project-(2)", frm.Text)
                     ' Clicking the first item makes Project-(1) active again and ticks its menu
                     ' item.
                     items(0).PerformClick()
                     Assert.Same(items(0).Tag, Grid(frm))
                     Assert.True(CType(items(0), ToolStripMenuItem).Checked)
                     Assert.True(frm.tsBtnRemovePrj.Enabled)
                     ' Removing the active Project-(1) leaves Project-(2) as the only and active
                     ' project, and with one project left Remove is disabled.
                     frm.tsBtnRemovePrj.PerformClick()
                     Assert.Equal("Project-(2)", items.Cast(Of ToolStripItem).Single.Text)
                     Assert.Same(items(0).Tag, Grid(frm))
                     Assert.False(frm.tsBtnRemovePrj.Enabled)
                 End Sub)
    End Sub

    ' ---- Save Job ----

    <Fact>
    Public Sub SaveJobWritesTheActiveGridToAKdpFile()
        WithForm(Sub(frm, dir)
                     Dim saved As String = Path.Combine(dir, "saved.kdp")
                     ' The first Save Job click shows "Save Job File As"; Cancel closes it and no
                     ' file named after the project is written.
                     Dim cancel As New Answerer("Cancel")
                     frm.tsBtnSaveJob.PerformClick()
                     Assert.Equal({"Save Job File As"}, cancel.Captions)
                     Assert.Empty(Directory.GetFiles(dir, "Project-*"))
                     ' Retargets the running Answerer, so the next dialog gets saved.kdp typed
                     ' into its name box and Save clicked.
                     cancel.Button = "Save" : cancel.FileName = saved
                     frm.tsMI_SaveAs.PerformClick()
                     ' The active grid was opened from one.kdp: header plus rows a and b. Both
                     ' were Clip=1 in that file, but the saved lines carry 1 and 2 in row order.
                     Dim lines As String() = File.ReadAllLines(saved)
                     Assert.Equal("<FileVersion=" & AppInfo.version.ToString & ">", lines(0))
                     Assert.StartsWith("<Clip=1><FullPath=/media/a.mpg>", lines(1))
                     Assert.StartsWith("<Clip=2><FullPath=/media/b.mpg>", lines(2))
                     Assert.Equal(3, lines.Length)
                 End Sub, {"one.kdp"}, AddressOf TwoFiles)
    End Sub

    ' ---- Open Job, and .kdp files given as arguments ----

    <Fact>
    Public Sub OpenJobReadsKdpFilesIntoNewProjects()
        WithForm(Sub(frm, dir)
                     ' The name box gets both paths, each in quotes and separated by a space, the
                     ' form a multi-select open dialog takes as two files.
                     Dim open As New Answerer("Open", String.Format("""{0}/one.kdp"" ""{0}/two.kdp""", dir))
                     frm.tsMnuOpenFiles.PerformClick()
                     Dim items As ToolStripItemCollection = frm.tsmiProjects.DropDownItems
                     ' Three projects: the empty one from start (0 rows), one.kdp (2 rows) and
                     ' two.kdp (1 row); the last opened is active, so the grid shows row c.
                     Assert.Equal({0, 2, 1}, items.Cast(Of ToolStripItem).Select(Function(i) CType(i.Tag, DataGridView).Rows.Count))
                     Assert.Equal({"c"}, Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Filename").Value))
                     ' The file's True/False become Booleans, which Mono draws as ticks.
                     Assert.Equal(New Object() {True, False, True, False, False}, {"Hi-Q", "2-Pass", "Encode", "- Ad(s)", "Demux"}.Select(Function(c) Grid(frm).Rows(0).Cells(c).Value).ToArray)
                     Assert.True(frm.tsBtnSaveJob.Enabled)
                 End Sub, Nothing, AddressOf TwoFiles)
    End Sub

    ''' <summary>Only existing .kdp arguments become projects; switches and missing files are not projects.</summary>
    <Fact>
    Public Sub KdpArgumentsOpenAsProjectsAtStart()
        ' From one.kdp, /ShowCPR, missing.kdp and two.kdp come two projects of 2 and 1 rows and no
        ' empty start project; the last one opened, two.kdp, is active.
        WithForm(Sub(frm, dir)
                     Dim items As ToolStripItemCollection = frm.tsmiProjects.DropDownItems
                     Assert.Equal({2, 1}, items.Cast(Of ToolStripItem).Select(Function(i) CType(i.Tag, DataGridView).Rows.Count))
                     Assert.Same(items(1).Tag, Grid(frm))
                 End Sub, {"one.kdp", "/ShowCPR", "missing.kdp", "two.kdp"}, AddressOf TwoFiles)
    End Sub

    ' ---- The .kdp format and the version check ----

    ''' <summary>JobHandler writes every cell but Comments, and a project opened from the file holds the same rows.</summary>
    <Fact>
    Public Sub KdpWrittenAndReadBackKeepsEveryCellButComments()
        WithForm(Sub(frm, dir)
                     Dim first As DataGridView = Grid(frm)
                     ' A path with an accented letter and a space checks that such text survives
                     ' writing and reading back.
                     first.Rows(0).Cells("FullPath").Value = "/media/é x.mpg"
                     ' Comments is filled on one row so the check below can show it is the cell
                     ' that is dropped.
                     first.Rows(1).Cells("Comments").Value = "Done!"
                     Dim saved As String = Path.Combine(dir, "saved.kdp")
                     ' The writer returns 1 after writing the file here, taken as success.
                     Assert.Equal(1, New JobHandler(saved, first).WriteGridToFileOrMemory())
                     ' Opening the file adds it as a new active project, so Grid(frm) from here on
                     ' is the read-back grid, not first.
                     Dim back As New KissProject(saved)
                     Assert.NotSame(first, Grid(frm))
                     For Each r As DataGridViewRow In first.Rows
                         For Each c As DataGridViewCell In r.Cells
                             Dim kept As Object = If(c.OwningColumn.Name = "Comments", Nothing, c.Value)
                             ' Cells are matched by row and column index, so both grids must hold
                             ' their columns in the same order.
                             Assert.Equal(kept, Grid(frm).Rows(r.Index).Cells(c.ColumnIndex).Value)
                         Next
                     Next
                 End Sub, {"one.kdp"}, AddressOf TwoFiles)
    End Sub

    ''' <summary>
    ''' A file of the program's version imports at once; another version, an old integer header, no
    ''' header (a foreign file) or an empty file asks "Import Project" first, and the answer decides.
    ''' </summary>
    <Theory>
    <InlineData("same", "", 2)>
    <InlineData("0.9.0.0", "Yes", 2)>
    <InlineData("9.0.0.0", "No", 0)>
    <InlineData("1", "Yes", 2)>
    <InlineData(Nothing, "No", 0)>
    <InlineData("empty", "No", 0)>
    Public Sub OtherVersionsAskBeforeImporting(ByVal version As String, ByVal answer As String, ByVal rows As Integer)
        WithForm(Sub(frm, dir)
                     Dim file As String = Path.Combine(dir, "other.kdp")
                     ' "empty" writes a zero-length file, "same" puts the program's version in the
                     ' header, Nothing writes rows without a header, and any other value becomes
                     ' the header, such as "<FileVersion=1>".
                     IO.File.WriteAllText(file, If(version = "empty", "", Kdp(If(version = "same", AppInfo.version.ToString, version), "a", "b")))
                     ' For "same" the answer is "", which matches no button; no dialog is expected
                     ' then, so nothing is clicked.
                     Dim dialogs As New Answerer(answer)
                     Dim opened As New KissProject(file)
                     ' No caption at all when the version matches, otherwise exactly one "Import
                     ' Project" question.
                     Assert.Equal(If(answer = "", {}, {"Import Project"}), dialogs.Captions)
                     Assert.Equal(rows, Grid(frm).Rows.Count)
                     ' Two menu items in every case, so even a declined import leaves a project
                     ' beside the start one, with no rows in the active grid.
                     Assert.Equal(2, frm.tsmiProjects.DropDownItems.Count)
                 End Sub)
    End Sub

    ' ---- Switches ----

    ''' <summary>
    ''' /Restore and /RestoreAll reset the settings (here a saved hidden GOP column), /RestoreAll also
    ''' deletes the .kdp association; each /Show switch shows its diagnostic columns; and
    ''' /EnableVideoDownload makes the store's setting without passing the video-download check.
    ''' </summary>
    <Theory>
    <InlineData("/Restore", "", True, False)>
    <InlineData("/RestoreAll", "", True, True)>
    <InlineData("/ShowAll", "FullPath,ClipDurInSecs,JobType,CropPadSize,Options", False, False)>
    <InlineData("/ShowCPR", "CropPadSize", False, False)>
    <InlineData("/ShowExtraOptions", "Options", False, False)>
    <InlineData("/ShowJobType", "JobType", False, False)>
    <InlineData("/EnableVideoDownload", "", False, False)>
    Public Sub SwitchesAreReadAtStart(ByVal switch As String, ByVal shown As String, ByVal resets As Boolean, ByVal deletesAssociation As Boolean)
        ' The stored setting that /EnableVideoDownload is expected to create.
        Dim download As Data.KissData.eSetting = Data.KissData.eSetting.YouTubeDownloadEmail
        Try
            WithForm(Sub(frm, dir)
                         ' The expected visible columns are the ones the switch names, plus GOP
                         ' when it resets the settings that HideGop changed; /ShowCPR gives
                         ' {"CropPadSize"} with GOP still hidden.
                         Dim expected As IEnumerable(Of String) = shown.Split(","c).Where(Function(c) c <> "").Concat(If(resets, {"GOP"}, {}))
                         ' Only the diagnostic columns and GOP are checked, in that order; other
                         ' columns are not looked at.
                         Assert.Equal(expected, DiagnosticCols.Concat({"GOP"}).Where(Function(c) Grid(frm).Columns(c).Visible))
                         ' prepare made HKCR\.kdp, so the key is gone only after /RestoreAll.
                         Assert.Equal(deletesAssociation, Registry.ClassesRoot.OpenSubKey(".kdp") Is Nothing)
                         ' prepare deleted the setting first, so a name here can only come from
                         ' this start's /EnableVideoDownload.
                         Assert.Equal(switch = "/EnableVideoDownload", Data.KissData.GetSetting(download).SettingName <> "")
                         Assert.False(Methods.uTubeDownloadEnabled())
                     End Sub, {switch}, Sub(dir)
                                           ' Creates the key and closes the handle at once, so
                                           ' /RestoreAll has a key to delete.
                                           Registry.ClassesRoot.CreateSubKey(".kdp").Close()
                                           HideGop(dir)
                                           ' Clears what an earlier run of this theory stored.
                                           If Data.KissData.GetSetting(download).SettingName <> "" Then Data.KissData.DeleteSetting(download)
                                       End Sub)
        Finally
            ' With False, DeleteSubKeyTree does not throw when the key is already gone, as after
            ' /RestoreAll.
            Registry.ClassesRoot.DeleteSubKeyTree(".kdp", False)
        End Try
    End Sub

    ' ---- Second start, drag and drop ----

    ''' <summary>My.Application raises StartupNextInstance in the running program with the second start's arguments.</summary>
    <Fact>
    Public Sub SecondStartHandsItsKdpToTheRunningWindow()
        WithForm(Sub(frm, dir)
                     ' The second argument is bringToForeground; the single argument is the full
                     ' path of one.kdp.
                     Dim args As New StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)({Path.Combine(dir, "one.kdp")}), True)
                     ' Calls the protected OnStartupNextInstance by reflection, which raises
                     ' StartupNextInstance on the running application object; the window then
                     ' opens one.kdp beside its empty start project, and that project's 2 rows
                     ' become active.
                     GetType(WindowsFormsApplicationBase).GetMethod("OnStartupNextInstance", BindingFlags.NonPublic Or BindingFlags.Instance) _
                         .Invoke(My.MyProject.Application, {args})
                     Assert.Equal(2, frm.tsmiProjects.DropDownItems.Count)
                     Assert.Equal(2, Grid(frm).Rows.Count)
                 End Sub, Nothing, AddressOf TwoFiles)
    End Sub

    <Fact>
    Public Sub KdpDroppedOnTheWindowOpensAsAProject()
        WithForm(Sub(frm, dir)
                     ' FileDrop data is an array of full paths, here only two.kdp.
                     Dim data As New DataObject(DataFormats.FileDrop, {Path.Combine(dir, "two.kdp")})
                     ' Key state 0 at point (10, 10), Copy allowed and None as the starting
                     ' effect, so a Copy afterwards can only come from the form's drag-enter
                     ' handling.
                     Dim drag As New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy, DragDropEffects.None)
                     ' Enter is raised before drop, as in a real drop, with one shared args object
                     ' so the Effect set on enter is still there to check.
                     For Each raise As String In {"OnDragEnter", "OnDragDrop"}
                         GetType(Form).GetMethod(raise, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {drag})
                     Next
                     Assert.Equal(DragDropEffects.Copy, drag.Effect)
                     Assert.Equal(2, frm.tsmiProjects.DropDownItems.Count)
                     Assert.Equal(1, Grid(frm).Rows.Count)
                 End Sub, Nothing, AddressOf TwoFiles)
    End Sub

    ' ---- File association ----

    ''' <summary>Set and Delete write and remove HKCR\.kdp (Mono keeps it in /etc/mono/registry) after the confirmation.</summary>
    <Fact>
    Public Sub FileAssociationIsSetAndDeletedAfterConfirmation()
        WithForm(Sub(frm, dir)
                     ' The first confirmation is answered No, so no key is written.
                     Dim dialogs As New Answerer("No")
                     frm.SetFileAssocationTsmi.PerformClick()
                     Assert.Null(Registry.ClassesRoot.OpenSubKey(".kdp"))
                     ' The same Answerer now answers Yes to the later confirmations, the delete's
                     ' included.
                     dialogs.Button = "Yes"
                     frm.SetFileAssocationTsmi.PerformClick()
                     Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(".kdp")
                         Assert.Equal("Kiss Project File", key.GetValue(""))
                         Assert.Equal("Open", key.OpenSubKey("Shell").GetValue(""))
                         ' The whole command value must be the quoted path of a file ending in
                         ' Encode_It.exe, a space, and "%1" in quotes.
                         Assert.Matches("^"".*Encode_It\.exe"" ""%1""$", key.OpenSubKey("Shell\Open\Command").GetValue("").ToString)
                         Assert.True(File.Exists(key.OpenSubKey("DefaultIcon").GetValue("").ToString))
                     End Using
                     ' Delete asks too and gets Yes, so the key is removed.
                     frm.DeleteFileAssocationTsmi.PerformClick()
                     Assert.Null(Registry.ClassesRoot.OpenSubKey(".kdp"))
                     ' One caption per confirmation, in the order shown: two sets, then the
                     ' delete.
                     Assert.Equal({"Set... File Association", "Set... File Association", "Delete... File Association"}, dialogs.Captions)
                 End Sub)
    End Sub

    ' ---- Exit ----

    ''' <summary>Exit saves the recent source folders and the hidden columns; the next start restores them.</summary>
    <Fact>
    Public Sub ExitSavesRecentFoldersAndHiddenColumnsForTheNextStart()
        WithForm(Sub(frm, dir)
                     ' A new top entry for the source box; both settings are emptied next, so
                     ' whatever they hold after Exit was written by Exit.
                     frm.CmbSrcPath.Items.Insert(0, dir)
                     My.Settings.sHiddenCols = "" : My.Settings.SrcMRU = ""
                     ' Exit closes the form, and the form is disposed.
                     frm.ExitToolStripMenuItem.PerformClick()
                     Assert.True(frm.IsDisposed)
                     ' GOP, hidden by HideGop at start, is written back as hidden.
                     Assert.Contains("GOP", My.Settings.sHiddenCols)
                     ' The old default instance is disposed, so this builds a new MainFrm that
                     ' reads the saved settings as at a fresh start.
                     Using nextStart As MainFrm = My.MyProject.Forms.MainFrm
                         nextStart.Show()
                         Assert.Contains(dir, nextStart.CmbSrcPath.Items.Cast(Of String))
                         Assert.False(Grid(nextStart).Columns("GOP").Visible)
                     End Using
                 End Sub, Nothing, AddressOf HideGop)
    End Sub
End Class
