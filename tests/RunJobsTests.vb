Imports System.Drawing

''' <summary>
''' Running the encode list: Start over the rows of a project, each row's job
''' type, the engines it starts, the console, cancel, priority and the end of the batch. Clips are
''' made with Debian's ffmpeg; the program runs them through the stand-ins of stubs/Engines.
''' </summary>
Public Class RunJobsTests

    ''' <summary>Runs work on the started main window, with the given settings set first and given back afterwards.</summary>
    Private Shared Sub WithForm(ByVal work As Action(Of MainFrm, String), Optional ByVal settings As Dictionary(Of String, Object) = Nothing)
        settings = If(settings, New Dictionary(Of String, Object))
        Dim old As New Dictionary(Of String, Object)
        For Each n As String In settings.Keys : old(n) = My.Settings(n) : My.Settings(n) = settings(n) : Next
        Try
            RunInFolder(Sub(dir)
                            Engines(dir)
                            Using frm As MainFrm = My.MyProject.Forms.MainFrm
                                frm.Show()
                                Application.DoEvents()
                                frm.cmbOutputPath.Text = Directory.CreateDirectory(Path.Combine(dir, "out")).FullName
                                Try
                                    work(frm, dir)
                                Finally
                                    ' The console listens to every process started; one left open would block the next test's.
                                    For Each f As Form In New List(Of Form)(frm.OwnedForms.OfType(Of ProcessConsole))
                                        f.Close()
                                    Next
                                End Try
                            End Using
                        End Sub)
        Finally
            For Each n As String In old.Keys : My.Settings(n) = old(n) : Next
        End Try
    End Sub

    ''' <summary>
    ''' The engines sit beside the program (Methods.EnginesDir). ffmpegInfo starts "Engines\ffmpeg.exe"
    ''' from the working folder: under Mono that is one file name, linked as in stubs/.
    ''' </summary>
    Friend Shared Sub Engines(ByVal dir As String)
        Directory.CreateDirectory(Methods.EnginesDir())
        For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Engines"))
            If Not File.Exists(Methods.EnginesDir(Path.GetFileName(f))) Then File.Copy(f, Methods.EnginesDir(Path.GetFileName(f)))
        Next
        For Each link As String() In {New String() {Methods.EnginesDir(), "Engines"}, New String() {"Engines/ffmpeg.exe", "Engines\ffmpeg.exe"}}
            Process.Start(New ProcessStartInfo("ln", String.Format("-s ""{0}"" ""{1}""", link(0), link(1))) With {.UseShellExecute = False, .WorkingDirectory = dir}).WaitForExit()
        Next
    End Sub

    ''' <summary>A test clip made by Debian's ffmpeg: colour bars and a tone (or no sound), MPEG-1 video and MP2 audio in an MPEG-PS file.</summary>
    Private Shared Function Clip(ByVal dir As String, ByVal name As String, Optional ByVal seconds As Integer = 2, Optional ByVal size As String = "320x240", Optional ByVal sound As Boolean = True) As String
        Dim f As String = Path.Combine(dir, name)
        Dim args As String = String.Format("-loglevel error -y -f lavfi -i testsrc=duration={0}:size={2}:rate=25 {3}""{1}""", seconds, f, size, If(sound, "-f lavfi -i sine=duration=" & seconds & " -shortest ", ""))
        Using p As Process = Process.Start(New ProcessStartInfo("/usr/bin/ffmpeg", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Return f
    End Function

    ''' <summary>Width x height of a file's video, as Debian's ffprobe reads it.</summary>
    Private Shared Function FrameSize(ByVal file As String) As String
        Dim args As String = String.Format("-v error -select_streams v:0 -show_entries stream=width,height -of default=nw=1:nk=1 ""{0}""", file)
        Using p As Process = Process.Start(New ProcessStartInfo("/usr/bin/ffprobe", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return String.Join("x", p.StandardOutput.ReadToEnd().Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries))
        End Using
    End Function

    ''' <summary>Adds a clip the way the Add button does, with the preset and the job boxes chosen first.</summary>
    Private Shared Function AddRow(ByVal frm As MainFrm, ByVal preset As String, ByVal source As String, Optional ByVal encode As Boolean? = Nothing, Optional ByVal ads As Boolean? = Nothing, Optional ByVal demux As Boolean? = Nothing) As DataGridViewRow
        frm.cmbPresets.SelectedItem = preset
        Application.DoEvents()
        If encode.HasValue Then frm.chkReCode.Checked = encode.Value
        If ads.HasValue Then frm.chkRemoveAd.Checked = ads.Value
        If demux.HasValue Then frm.chkDemux.Checked = demux.Value
        frm.ItemsAdder(Path.GetFileName(source), source)
        Dim rows As DataGridViewRowCollection = CType(MyConst.ActivePrjTsmi.Tag, DataGridView).Rows
        Return rows(rows.Count - 1)
    End Function

    ''' <summary>
    ''' Clicks a Start (or other) button and waits for the batch to end. during is called on each poll
    ''' until it returns True; every modal window is handed to onModal, then closed. Returns the
    ''' command lines the console window showed, one per process.
    ''' </summary>
    Private Shared Function Run(ByVal start As Object, Optional ByVal onModal As Action(Of Form) = Nothing, Optional ByVal during As Func(Of Boolean) = Nothing) As List(Of String)
        Dim frm As MainFrm = My.MyProject.Forms.MainFrm
        Dim lines As New List(Of String)
        Dim inModal As Boolean
        Dim modals As New Timer With {.Interval = 100}
        AddHandler modals.Tick, Sub()
                                    If inModal Then Exit Sub
                                    For Each f As Form In Application.OpenForms
                                        If f.Modal AndAlso f.Visible Then
                                            inModal = True
                                            Application.DoEvents()
                                            If onModal IsNot Nothing Then onModal(f)
                                            If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                            inModal = False
                                            Exit For
                                        End If
                                    Next
                                End Sub
        modals.Start()
        start.PerformClick()
        ' The worker reaches the console through Invoke, so nothing is written to it before the loop below.
        For Each f As Form In frm.OwnedForms
            If TypeOf f Is ProcessConsole Then
                Dim box As TextBox = CType(f, ProcessConsole).txtConsoleOutput
                AddHandler box.TextChanged, Sub()
                                                If Not box.Text.StartsWith("Command Line:") Then Exit Sub
                                                Dim cmd As String = box.Text.Split(ChrW(10))(1).Trim
                                                If lines.Count = 0 OrElse lines(lines.Count - 1) <> cmd Then lines.Add(cmd)
                                            End Sub
            End If
        Next
        Dim until As Date = Now.AddSeconds(90)
        Do Until frm.cmdGo.Enabled OrElse Now > until
            If during IsNot Nothing AndAlso during() Then during = Nothing
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Application.DoEvents()
        modals.Stop()
        Return lines
    End Function

    Private Shared Function Comment(ByVal row As DataGridViewRow) As String
        Return CStr(row.Cells("Comments").Value) & ""
    End Function

    ''' <summary>The row's output folder: the output path, then the project, then the row's name.</summary>
    Private Shared Function RowDir(ByVal dir As String, ByVal row As DataGridViewRow) As String
        Return Path.Combine(dir, "out", MyConst.ActiveProjectName, CStr(row.Cells("Filename").Value))
    End Function

    Private Shared Function Names(ByVal folder As String) As String
        If Not Directory.Exists(folder) Then Return ""
        Dim found As New List(Of String)
        For Each f As String In Directory.GetFiles(folder)
            found.Add(Path.GetFileName(f))
        Next
        found.Sort(StringComparer.Ordinal)
        Return String.Join(" ", found)
    End Function

    ''' <summary>The codecs of a file's streams, as Debian's ffprobe names them, e.g. "mpeg2video ac3".</summary>
    Private Shared Function Codecs(ByVal file As String) As String
        Dim si As New ProcessStartInfo("/usr/bin/ffprobe", "-v error -show_entries stream=codec_name -of csv=p=0 """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(si)
            Dim s As String = p.StandardOutput.ReadToEnd
            p.WaitForExit()
            Return String.Join(" ", s.Split({ChrW(10)}, StringSplitOptions.RemoveEmptyEntries))
        End Using
    End Function

    ''' <summary>The process ids of running ffmpeg processes whose command line names the text.</summary>
    Private Shared Function FfmpegsWith(ByVal text As String) As List(Of Integer)
        Dim found As New List(Of Integer)
        For Each d As String In Directory.GetDirectories("/proc")
            Dim pid As Integer
            If Not Integer.TryParse(Path.GetFileName(d), pid) Then Continue For
            Try
                Dim cmd As String = File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " ")
                If cmd.StartsWith("/usr/bin/ffmpeg ") AndAlso cmd.Contains(text) Then found.Add(pid)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        Next
        Return found
    End Function

    ''' <summary>Answers a message box as its button would.</summary>
    Private Shared Sub Answer(ByVal f As Form, ByVal result As DialogResult)
        f.DialogResult = result
    End Sub

    ' ---- Start re-encodes the rows of the current project ----

    ''' <summary>One row per preset family, one Start: each row is re-encoded into its own folder under the project.</summary>
    <Fact>
    Public Sub StartReEncodesEveryPresetFamily()
        WithForm(Sub(frm, dir)
                     Dim src As String = Clip(dir, "clip.mpg")
                     ' preset, output extension, codecs of the output
                     Dim families(,) As String = {{"DVD NTSC Wide (16:9)", "mpg", "mpeg2video ac3"}, {"DVD PAL Full (4:3)", "mpg", "mpeg2video ac3"},
                                                  {"MPEG-2", "mpg", "mpeg2video mp2"}, {"MPEG-4", "mp4", "mpeg4 aac"}, {"Samsung SVI", "svi", "mpeg4 mp3"},
                                                  {"iPod", "mp4", "mpeg4 aac"}, {"PSP", "mp4", "mpeg4 aac"}, {"Flash Video (FLV)", "flv", "flv1 mp3"},
                                                  {"Animated GIF", "gif", "gif"}, {"MP3 Audio Only", "mp3", "mp3"}, {"AAC Audio Only", "aac", "aac"}}
                     Dim rows As New List(Of DataGridViewRow)
                     For i As Integer = 0 To families.GetUpperBound(0)
                         rows.Add(AddRow(frm, families(i, 0), src, True, False, False))
                     Next
                     Run(frm.cmdGo)
                     For i As Integer = 0 To families.GetUpperBound(0)
                         Dim name As String = CStr(rows(i).Cells("Filename").Value)
                         Dim made As String = Path.Combine(RowDir(dir, rows(i)), name & "_New." & families(i, 1))
                         Assert.True(Comment(rows(i)).StartsWith("Re-encode Done! "), families(i, 0) & ": " & Comment(rows(i)))
                         Assert.True(File.Exists(made), families(i, 0) & ": " & Names(RowDir(dir, rows(i))))
                         For Each codec As String In families(i, 2).Split(" "c)
                             Assert.Contains(codec, Codecs(made))
                         Next
                     Next
                 End Sub)
    End Sub

    ''' <summary>"Run all projects" runs the rows of every project; "Start current project" only the shown one.</summary>
    <Fact>
    Public Sub RunAllRunsEveryProjectAndStartOnlyTheCurrentOne()
        WithForm(Sub(frm, dir)
                     Dim src As String = Clip(dir, "clip.mpg")
                     Dim first As DataGridViewRow = AddRow(frm, "MPEG-4", src)
                     Dim firstProject As String = MyConst.ActiveProjectName
                     frm.NewProjectTsmi.PerformClick()
                     Dim second As DataGridViewRow = AddRow(frm, "MPEG-4", src)
                     Assert.NotEqual(firstProject, MyConst.ActiveProjectName)
                     Run(frm.tsBtnGo)
                     Assert.Equal("", Comment(first))
                     Assert.StartsWith("Re-encode Done! ", Comment(second))
                     Run(frm.tsBtnGoAll)
                     Assert.StartsWith("Re-encode Done! ", Comment(first))
                     Assert.True(File.Exists(Path.Combine(dir, "out", firstProject, "clip", "clip_New.mp4")))
                 End Sub)
    End Sub

    ' ---- Demultiplex ----

    <Fact>
    Public Sub DemuxWritesTheVideoAndAudioStreams()
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "Demultiplex Only", Clip(dir, "clip.mpg"))
                     Run(frm.cmdGo)
                     Assert.StartsWith("Demux Done! ", Comment(row))
                     Assert.Equal("clip.m2v clip.mp2", Names(RowDir(dir, row)))
                     Assert.Equal("mpeg1video", Codecs(Path.Combine(RowDir(dir, row), "clip.m2v")))
                     Assert.Equal("mp2", Codecs(Path.Combine(RowDir(dir, row), "clip.mp2")))
                 End Sub)
    End Sub

    ' ---- Ad scan ----

    ''' <summary>comskip's cut list, log and Cuttermaran project land in the row's folder, then the source is demultiplexed.</summary>
    <Fact>
    Public Sub AdScanWritesTheCutListAndTheProjectThenDemuxes()
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "Ad Scan Only", Clip(dir, "clip.mpg"))
                     Dim commands As List(Of String) = Run(frm.cmdGo)
                     Assert.StartsWith("Comskip Done! ", Comment(row))
                     Assert.Equal("clip.cpf clip.log clip.m2v clip.mp2 clip.txt", Names(RowDir(dir, row)))
                     Assert.Contains("comskip.exe """ & Path.Combine(dir, "clip.mpg") & """", commands(0))
                     Assert.Contains("FILE PROCESSING COMPLETE", File.ReadAllText(Path.Combine(RowDir(dir, row), "clip.txt")))
                     ' The Cuttermaran project now names the audio file and refers to it.
                     Dim cpf As String = File.ReadAllText(Path.Combine(RowDir(dir, row), "clip.cpf"))
                     Assert.Contains("clip.mpa"" StartDelay=", cpf)
                     Assert.Contains("<currentAudioFiles refAudioFiles=""1"" />", cpf)
                 End Sub)
    End Sub

    ''' <summary>A clip without sound keeps comskip's Cuttermaran project as comskip wrote it.</summary>
    <Fact>
    Public Sub AdScanOfAClipWithoutSoundKeepsTheProject()
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "Ad Scan Only", Clip(dir, "clip.mpg", sound:=False))
                     Run(frm.cmdGo)
                     Assert.StartsWith("Comskip Done! ", Comment(row))
                     Assert.Contains("<CurrentFiles refVideoFiles=""0"" />", File.ReadAllText(Path.Combine(RowDir(dir, row), "clip.cpf")))
                 End Sub)
    End Sub

    ''' <summary>
    ''' The scan's log reaches the output folder also when the next process is handed to the console,
    ''' as the demultiplex step hands it, before comskip has ended, and replaces the log of an earlier scan.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AdScanLogIsMovedAfterTheNextProcessStarts(ByVal logOfAnEarlierScan As Boolean)
        RunInFolder(Sub(dir)
                        Engines(dir)
                        Dim source As String = Clip(dir, "clip.mpg")
                        Dim dest As String = Path.Combine(Directory.CreateDirectory(Path.Combine(dir, "out")).FullName, "clip.log")
                        If logOfAnEarlierScan Then File.WriteAllText(dest, "earlier scan")
                        Dim started As New List(Of Process)
                        For Each tool As String() In {New String() {"comskip.exe", """" & source & """", Path.Combine(dir, "clip.log"), dest}, New String() {"ffmpeg.exe", "-i """ & source & """ -f null -", "", ""}}
                            Dim p As Process = Process.Start(New ProcessStartInfo(Methods.EnginesDir(tool(0)), tool(1)) With {.UseShellExecute = False, .RedirectStandardError = True})
                            ConsoleData.Start(p, tool(2), tool(3))
                            started.Add(p)
                        Next
                        started(0).WaitForExit()
                        For i As Integer = 1 To 100
                            If Not File.Exists(Path.Combine(dir, "clip.log")) Then Exit For
                            Threading.Thread.Sleep(100)
                        Next
                        Assert.False(File.Exists(Path.Combine(dir, "clip.log")))
                        Assert.NotEqual("earlier scan", File.ReadAllText(dest))
                    End Sub)
    End Sub

    ' ---- DVD authoring project ----

    ''' <summary>
    ''' A DVD preset row that is re-encoded and demultiplexed gets a DVD frame of the preset's norm, also
    ''' from a source of another shape, and a "GUI for dvdauthor" project with its menu background.
    ''' </summary>
    <Theory>
    <InlineData("DVD NTSC Wide (16:9)", "320x240", "0", "16:9", 720, 480)>
    <InlineData("DVD PAL Full (4:3)", "352x288", "1", "4:3", 720, 576)>
    Public Sub DvdPresetWritesTheDvdAuthorProject(ByVal preset As String, ByVal source As String, ByVal norm As String, ByVal aspect As String, ByVal width As Integer, ByVal height As Integer)
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, preset, Clip(dir, "clip.mpg", size:=source), True, False, True)
                     Run(frm.cmdGo)
                     Dim folder As String = RowDir(dir, row)
                     Assert.StartsWith("Re-encode/Demux Done! ", Comment(row))
                     Assert.Equal("clip_New.ac3 clip_New.gfd clip_New.m2v clip_New.mpg default.jpg", Names(folder))
                     Dim gfd As String = File.ReadAllText(Path.Combine(folder, "clip_New.gfd"))
                     Assert.Contains("NORM=""" & norm, gfd)
                     Assert.Contains("Video=" & Path.Combine(folder, "clip_New.m2v"), gfd)
                     Assert.Contains("Audio1=" & Path.Combine(folder, "clip_New.ac3"), gfd)
                     Assert.Contains("Image=" & Path.Combine(folder, "default.jpg"), gfd)
                     Assert.Contains("Aspect=" & aspect, gfd)
                     Assert.Contains("ResV=" & height & """", gfd)
                     Assert.Contains("Duration=00:00:02""", gfd)
                     Assert.Equal(width & "x" & height, FrameSize(Path.Combine(folder, "clip_New.mpg")))
                     Using jpg As Image = Image.FromFile(Path.Combine(folder, "default.jpg"))
                         Assert.Equal(New Size(width, height), jpg.Size)
                     End Using
                 End Sub)
    End Sub

    ''' <summary>Only a DVD preset row makes a project, also when a DVD row ran before it.</summary>
    <Fact>
    Public Sub OtherRowsAfterADvdRowGetNoDvdProject()
        WithForm(Sub(frm, dir)
                     Dim src As String = Clip(dir, "clip.mpg")
                     AddRow(frm, "DVD NTSC Wide (16:9)", src, True, False, True)
                     Dim mpeg2 As DataGridViewRow = AddRow(frm, "MPEG-2", src, True, False, True)
                     Run(frm.cmdGo)
                     Assert.StartsWith("Re-encode/Demux Done! ", Comment(mpeg2))
                     Assert.DoesNotContain(".gfd", Names(RowDir(dir, mpeg2)))
                 End Sub)
    End Sub

    ' ---- Progress and the external-process console ----

    ''' <summary>The stages show while they run; the console shows each command and its output, copies it and hides.</summary>
    <Fact>
    Public Sub ConsoleShowsTheProcessesAndCopiesAndHides()
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "DVD NTSC Wide (16:9)", Clip(dir, "clip.mpg"), True, False, True)
                     Dim stages As New List(Of String)
                     Dim console As ProcessConsole = Nothing
                     Dim commands As List(Of String) = Run(frm.cmdGo, during:=Function()
                                                                              For Each f As Form In Application.OpenForms
                                                                                  If TypeOf f Is ProcessConsole AndAlso f.Visible Then console = CType(f, ProcessConsole)
                                                                              Next
                                                                              If frm.lblStatus.Text.Trim <> "" AndAlso Not stages.Contains(frm.lblStatus.Text) Then stages.Add(frm.lblStatus.Text)
                                                                              Return False
                                                                          End Function)
                     Assert.Equal({"E", "D"}, stages)
                     Assert.Equal(2, commands.Count)
                     Assert.Contains("ffmpeg.exe  -i """ & Path.Combine(dir, "clip.mpg") & """ -target ntsc-dvd", commands(0))
                     Assert.Contains("-vcodec copy -f mpeg2video", commands(1))
                     Assert.NotNull(console)
                     Assert.Contains("ffmpeg-demux Output - " & MyConst.ActiveProjectName & " - Clip#1 (clip)", console.Text)
                     Assert.Contains("ffmpeg version", console.txtConsoleOutput.Text)
                     console.btnCopyToClpBrd.PerformClick()
                     Assert.Equal(console.txtConsoleOutput.Text, Clipboard.GetText)
                     console.btnHide.PerformClick()
                     Assert.False(console.Visible)
                     Assert.False(My.Settings.sShowExtPro)
                 End Sub, New Dictionary(Of String, Object) From {{"sShowExtPro", True}})
    End Sub

    <Fact>
    Public Sub ClosedConsoleIsMadeAgainAtTheNextStart()
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "MPEG-4", Clip(dir, "clip.mpg"))
                     Run(frm.cmdGo)
                     frm.OwnedForms.OfType(Of ProcessConsole).Single.Close()
                     ' No to the question about the existing output folder keeps it and uses a new one.
                     Run(frm.cmdGo, Sub(f) f.DialogResult = DialogResult.No)
                     Assert.StartsWith("Re-encode Done! ", Comment(row))
                     Assert.False(frm.OwnedForms.OfType(Of ProcessConsole).Single.IsDisposed)
                 End Sub, New Dictionary(Of String, Object) From {{"sShowExtPro", True}})
    End Sub

    ' ---- Cancel ----

    ''' <summary>Cancel, confirmed, kills the running encoder and ends the batch before the next row, with no summary.</summary>
    <Fact>
    Public Sub CancelKillsTheEncoderAndStopsTheBatch()
        WithForm(Sub(frm, dir)
                     Dim src As String = Clip(dir, "long.mpg", 120)
                     Dim running As DataGridViewRow = AddRow(frm, "DVD NTSC Wide (16:9)", src, True, False, False)
                     Dim waiting As DataGridViewRow = AddRow(frm, "DVD NTSC Wide (16:9)", src, True, False, False)
                     Dim killed As New List(Of Integer)
                     Dim shown As New List(Of String)
                     Run(frm.cmdGo, Sub(f)
                                        shown.Add(f.GetType.Name)
                                        Answer(f, DialogResult.Yes)
                                    End Sub,
                         Function()
                             killed = FfmpegsWith(RowDir(dir, running))
                             ' Cancelled once the encoder has begun its file (a kill before that is a write error).
                             If killed.Count = 0 OrElse Directory.GetFiles(RowDir(dir, running), "*_New.*").Length = 0 Then Return False
                             frm.tsBtnCancel.PerformClick()
                             Return True
                         End Function)
                     Assert.Equal({"MessageBox"}, shown.ConvertAll(Function(n) If(n.Contains("MessageBox"), "MessageBox", n)))
                     Assert.Equal("Process was cancelled by user.", Comment(running))
                     Assert.Equal(Color.Red, running.DefaultCellStyle.ForeColor)
                     Assert.Equal("", Comment(waiting))
                     Assert.Single(killed)
                     Assert.Empty(FfmpegsWith(RowDir(dir, running)))
                     Assert.False(Directory.Exists(RowDir(dir, waiting)))
                 End Sub)
    End Sub

    ''' <summary>Closing the window during a run asks first; No keeps the window, whose source list still adds a clip on a double-click.</summary>
    <Fact>
    Public Sub CloseDuringARunAsksAndNoKeepsTheWindowWorking()
        WithForm(Sub(frm, dir)
                     Dim rows As DataGridViewRowCollection = AddRow(frm, "MPEG-4", Clip(dir, "clip.mpg")).DataGridView.Rows
                     Dim asked As String = ""
                     Run(frm.cmdGo, Sub(f)
                                        If TypeOf f Is frmAllDone Then Exit Sub
                                        asked = f.Text
                                        Answer(f, DialogResult.No)
                                    End Sub,
                         Function()
                             frm.Close()
                             Return True
                         End Function)
                     Assert.Equal("Close?", asked)
                     Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                     frm.CmbSrcPath.Items.Insert(0, dir)
                     frm.CmbSrcPath.SelectedIndex = 0
                     GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flags).Invoke(frm.CmbSrcPath, {EventArgs.Empty})
                     Dim list As ListView = frm.grpBox1.Controls.OfType(Of MyListView)().First()
                     list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "clip.mpg").Selected = True
                     GetType(Control).GetMethod("OnDoubleClick", flags).Invoke(list, {EventArgs.Empty})
                     Assert.Equal(2, rows.Count)
                 End Sub)
    End Sub

    ' ---- Process priority ----

    ''' <summary>Options > Process Priority > High is given to the encoder the run starts (nice below 0).</summary>
    <Fact>
    Public Sub ChosenPriorityIsGivenToTheEncoder()
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "DVD NTSC Wide (16:9)", Clip(dir, "long.mpg", 60), True, False, False)
                     Dim nice As Integer? = Nothing
                     Try
                         frm.HighToolStripMenuItem.PerformClick()
                         Assert.Equal({True, False, False}, {frm.HighToolStripMenuItem.Checked, frm.NormalToolStripMenuItem.Checked, frm.LowToolStripMenuItem.Checked})
                         Run(frm.cmdGo, during:=Function()
                                                    For Each pid As Integer In FfmpegsWith(RowDir(dir, row))
                                                        nice = CInt(File.ReadAllText("/proc/" & pid & "/stat").Split(")"c)(1).Split(" "c)(17))
                                                        Return True
                                                    Next
                                                    Return False
                                                End Function)
                     Finally
                         frm.NormalToolStripMenuItem.PerformClick()
                     End Try
                     Assert.True(nice.HasValue AndAlso nice.Value < 0, "nice " & nice.ToString)
                     Assert.StartsWith("Re-encode Done! ", Comment(row))
                 End Sub)
    End Sub

    ' ---- Summary, deletion of extra files, shutdown countdown ----

    ''' <summary>The summary lists each output folder; the extra files chosen in Settings are deleted.</summary>
    <Fact>
    Public Sub SummaryListsTheFoldersAndTheChosenFilesAreDeleted()
        ' Delete "MPEG2 Program Files" (*.mpg, entry 2) after the demux.
        Dim types As String = My.Settings.DeleteFileTypes.Replace("Checked2:=False", "Checked2:=True")
        WithForm(Sub(frm, dir)
                     Dim src As String = Clip(dir, "clip.mpg")
                     Dim rows() As DataGridViewRow = {AddRow(frm, "DVD NTSC Wide (16:9)", src, True, False, True), AddRow(frm, "MPEG-4", src)}
                     Dim listed As New List(Of String)
                     Dim message As String = ""
                     Run(frm.cmdGo, Sub(f)
                                        Dim done As frmAllDone = CType(f, frmAllDone)
                                        message = done.lblMessage.Text
                                        For Each item As ListViewItem In done.lstOutputDir.Items
                                            listed.Add(item.Text)
                                        Next
                                    End Sub)
                     Assert.Equal({RowDir(dir, rows(0)), RowDir(dir, rows(1))}, listed)
                     Assert.Contains("Total files processed: 2", message)
                     Assert.Contains("Number of errors thrown: 0", message)
                     Assert.Equal("clip_New.ac3 clip_New.gfd clip_New.m2v default.jpg", Names(RowDir(dir, rows(0))))
                 End Sub, New Dictionary(Of String, Object) From {{"sDeleteLogs", True}, {"DeleteFileTypes", types}})
    End Sub

    ''' <summary>With "shut down when done" set, the countdown replaces the summary and its Cancel stops it.</summary>
    <Fact>
    Public Sub ShutdownCountdownShowsInsteadOfTheSummaryAndCancels()
        WithForm(Sub(frm, dir)
                     AddRow(frm, "MPEG-4", Clip(dir, "clip.mpg"))
                     Dim shown As String = ""
                     Run(frm.cmdGo, Sub(f)
                                        Dim cd As CountDown = CType(f, CountDown)
                                        shown = cd.lblCountDn.Text
                                        cd.Cancel_Button.PerformClick()
                                        Assert.False(cd.Visible)
                                    End Sub)
                     Assert.Equal("30 - Second(s) left till shutdown", shown)
                 End Sub, New Dictionary(Of String, Object) From {{"sShutDn", True}})
    End Sub

    ' ---- Rules the run rests on ----

    ''' <summary>
    ''' The job a row runs: DVD, MPEG-2, demux and ad-scan rows follow their Encode, "- Ad(s)" and Demux
    ''' cells (as quick-edit sets them); rows of the other presets always re-encode. A DVD row that is
    ''' demultiplexed also gets its DVD project.
    ''' </summary>
    <Theory>
    <InlineData("DVD NTSC Wide (16:9)", True, False, False, "Re-encode Done! ", "clip_New.mpg")>
    <InlineData("DVD NTSC Wide (16:9)", True, True, False, "Re-encode/Comskip Done! ", "clip_New.ac3 clip_New.cpf clip_New.gfd clip_New.log clip_New.m2v clip_New.mpg clip_New.txt default.jpg")>
    <InlineData("DVD NTSC Wide (16:9)", False, True, False, "Comskip Done! ", "clip.ac3 clip.cpf clip.gfd clip.log clip.m2v clip.txt default.jpg")>
    <InlineData("DVD NTSC Wide (16:9)", False, False, True, "Demux Done! ", "clip.ac3 clip.gfd clip.m2v default.jpg")>
    <InlineData("DVD NTSC Wide (16:9)", False, False, False, "", "")>
    <InlineData("MPEG-4", False, True, True, "Re-encode Done! ", "clip_New.mp4")>
    Public Sub JobTypeComesFromTheRowCells(ByVal preset As String, ByVal encode As Boolean, ByVal ads As Boolean, ByVal demux As Boolean, ByVal expected As String, ByVal files As String)
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, preset, Clip(dir, "clip.mpg"))
                     row.Cells("Encode").Value = encode
                     row.Cells("- Ad(s)").Value = ads
                     row.Cells("Demux").Value = demux
                     Run(frm.cmdGo)
                     Assert.True(If(expected = "", Comment(row) = "", Comment(row).StartsWith(expected)), Comment(row))
                     Assert.Equal(files, Names(RowDir(dir, row)))
                 End Sub)
    End Sub

    ''' <summary>The ffmpeg arguments follow the row's cells (a DVD NTSC row, re-encode only).</summary>
    <Theory>
    <InlineData("2-Pass", "True", "-pass 1 -passlogfile ""{0}""|-pass 2 -passlogfile ""{0}""")>
    <InlineData("DIL", "On TFF", "-flags +ilme+ildct -deinterlace -top 1")>
    <InlineData("BR(v)", "5", "-qscale 5 ")>
    <InlineData("BR(v)", "1:1 Copy", " -target dvd -vcodec copy ")>
    <InlineData("DUR", "00:00:01.0", " -t 00:00:01.0 ")>
    Public Sub FfmpegArgumentsFollowTheRowCells(ByVal cell As String, ByVal value As String, ByVal expected As String)
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "DVD NTSC Wide (16:9)", Clip(dir, "clip.mpg"), True, False, False)
                     row.Cells(cell).Value = value
                     Dim commands As List(Of String) = Run(frm.cmdGo)
                     Dim parts() As String = String.Format(expected, Path.Combine(RowDir(dir, row), "clip")).Split("|"c)
                     Assert.Equal(parts.Length, commands.Count)
                     For i As Integer = 0 To parts.Length - 1
                         Assert.Contains(parts(i), commands(i))
                     Next
                     Assert.StartsWith("Re-encode Done! ", Comment(row))
                 End Sub)
    End Sub

    ''' <summary>
    ''' A row's folder that is already there: with overwrite set it is replaced; otherwise the answer
    ''' to the question replaces it (Yes), keeps it and numbers a new one (No) or cancels the batch.
    ''' </summary>
    <Theory>
    <InlineData(True, DialogResult.None, "clip", "clip_New.mp4", "")>
    <InlineData(False, DialogResult.Yes, "clip", "clip_New.mp4", "Folder already exist")>
    <InlineData(False, DialogResult.No, "clip_1", "clip_New.mp4", "Folder already exist")>
    <InlineData(False, DialogResult.Cancel, "clip", "old.txt", "Folder already exist")>
    Public Sub ExistingOutputFolderIsReplacedNumberedOrCancels(ByVal overwrite As Boolean, ByVal choice As DialogResult, ByVal folder As String, ByVal files As String, ByVal asked As String)
        WithForm(Sub(frm, dir)
                     Dim row As DataGridViewRow = AddRow(frm, "MPEG-4", Clip(dir, "clip.mpg"))
                     Directory.CreateDirectory(RowDir(dir, row))
                     File.WriteAllText(Path.Combine(RowDir(dir, row), "old.txt"), "")
                     Dim question As String = ""
                     Run(frm.cmdGo, Sub(f)
                                        If TypeOf f Is frmAllDone Then Exit Sub
                                        question = f.Text
                                        Answer(f, choice)
                                    End Sub)
                     Assert.Equal(asked, question)
                     Assert.Equal(files, Names(Path.Combine(dir, "out", MyConst.ActiveProjectName, folder)))
                     If choice = DialogResult.No Then Assert.Equal("old.txt", Names(RowDir(dir, row)))
                     If choice = DialogResult.Cancel Then Assert.Equal("Process was cancelled by user.", Comment(row))
                 End Sub, New Dictionary(Of String, Object) From {{"sOverWrite", overwrite}})
    End Sub

    ''' <summary>A row that cannot run says why in red, the batch goes on with the next row's own output name, and the summary counts it.</summary>
    <Theory>
    <InlineData("Demultiplex Only", "clip.mp4", "", "", "^Incorrect file type - ")>
    <InlineData("Ad Scan Only", "clip.mp4", "", "", "^Incorrect file type - ")>
    <InlineData("MPEG-4", "gone.mpg", "", "", "^Unable to find the specified file\.$")>
    <InlineData("MPEG-4", "clip.mpg", "FPS", "abc", "^ffmpeg: file write error\. Check options$")>
    Public Sub ErrorRowsSayWhatWentWrong(ByVal preset As String, ByVal source As String, ByVal cell As String, ByVal value As String, ByVal pattern As String)
        WithForm(Sub(frm, dir)
                     Dim src As String = Clip(dir, source)
                     Dim bad As DataGridViewRow = AddRow(frm, preset, src)
                     If cell <> "" Then bad.Cells(cell).Value = value
                     If source = "gone.mpg" Then File.Delete(src)
                     Dim good As DataGridViewRow = AddRow(frm, "MPEG-4", Clip(dir, "good.mpg"))
                     Dim message As String = ""
                     Run(frm.cmdGo, Sub(f) message = CType(f, frmAllDone).lblMessage.Text)
                     Assert.Matches(pattern, Comment(bad))
                     Assert.Equal(Color.Red, bad.DefaultCellStyle.ForeColor)
                     Assert.StartsWith("Re-encode Done! ", Comment(good))
                     Assert.Equal("good_New.mp4", Names(RowDir(dir, good)))
                     Assert.Contains("Number of errors thrown: 1", message)
                 End Sub)
    End Sub

End Class
