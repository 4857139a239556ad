Imports System.Reflection
Imports System.Drawing

''' <summary>
''' Source list (left) and encode list grid: pick a folder, inspect, add, edit, reorder and remove
''' clips, each through the main window's own controls.
''' </summary>
Public Class SourceListTests

#Region " Helpers "

    ''' <summary>Captions of the modal dialogs opened during the test, in order.</summary>
    Private Shared Dialogs As New List(Of String)
    ''' <summary>What a test does with each dialog; by default it presses OK (or closes it).</summary>
    Private Shared Answer As Action(Of Form)

    ''' <summary>
    ''' Shows the main window in a fresh working folder and runs work on it, while a timer answers
    ''' each modal dialog that opens.
    ''' </summary>
    Private Shared Sub WithForm(ByVal work As Action(Of MainFrm, String))
        ' Dialogs and Answer are shared by every test in the class, so they are reset first;
        ' otherwise captions or a custom answer left by one test would carry into the next.
        Dialogs.Clear()
        Answer = Nothing
        ' RunInFolder hands this lambda the working folder as dir; everything below, including the
        ' window's whole life, runs inside that call.
        RunInFolder(Sub(dir)
                        ' Forms already logged and answered; a dialog still open on a later tick
                        ' is skipped rather than answered twice.
                        Dim seen As New HashSet(Of Form)
                        ' A Tick handler belongs to the Windows Forms timer, which fires on the UI
                        ' thread. It can only run while messages are pumped: inside a modal
                        ' dialog's own loop, DoEvents or WaitFor. That is exactly when an
                        ' unanswered dialog blocks the test.
                        Dim t As New Timer With {.Interval = 150}
                        AddHandler t.Tick, Sub()
                                               ' OpenForms is copied with ToList first, because
                                               ' pressing a button can close a form and change the
                                               ' collection while it is being walked.
                                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                   ' Skips the main window, hidden forms and any form
                                                   ' handled on an earlier tick.
                                                   If TypeOf f Is MainFrm OrElse Not f.Visible OrElse seen.Contains(f) Then Continue For
                                                   seen.Add(f)
                                                   ' Logs the caption and message text, for example
                                                   ' "File Selection Error: Please select at least 1
                                                   ' file."; forms without message text still log their
                                                   ' caption followed by ": ".
                                                   Dialogs.Add(f.Text & ": " & MessageText(f))
                                                   ' With no Answer set, the dialog gets OK, or is
                                                   ' closed when it has no OK button.
                                                   If Answer Is Nothing Then Press(f, "OK") Else Answer(f)
                                                   ' Only one dialog is handled per tick. A dialog
                                                   ' opened in reply to this one is picked up on a
                                                   ' later tick, at most about 150 ms later.
                                                   Exit For
                                               Next
                                           End Sub
                        ' The timer starts before the window exists, so dialogs raised while the
                        ' window is created or loaded are answered as well.
                        t.Start()
                        ' The engine must be in place before the window is made, since the program
                        ' looks for it in its working folder.
                        CopyFfmpeg(dir)
                        Try
                            ' This is the My.Forms default instance. Using disposes it at the end,
                            ' and the next access builds a fresh window; RunWithSetting relies on
                            ' that.
                            Using frm As MainFrm = My.MyProject.Forms.MainFrm
                                frm.Show()
                                ' Lets the window's Load and Shown handlers and its first layout
                                ' run before the work pokes at its controls.
                                Application.DoEvents()
                                work(frm, dir)
                            End Using
                        Finally
                            ' Stopped in Finally so that a failing test never leaves a timer
                            ' answering the dialogs of the next one.
                            t.Stop()
                        End Try
                    End Sub)
    End Sub

    ''' <summary>
    ''' Presses the button whose caption matches, or closes the form when no button matches.
    ''' </summary>
    Private Shared Sub Press(ByVal f As Form, ByVal buttonText As String)
        ' Mnemonic ampersands are removed before comparing, so a button captioned "&Yes" matches
        ' "Yes".
        Dim b As Button = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = buttonText)
        If b IsNot Nothing Then b.PerformClick() Else f.Close()
    End Sub

    ''' <summary>
    ''' Every control beneath c, at any depth, in depth-first order with each parent before its
    ''' children; c itself is not included.
    ''' </summary>
    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) (New Control() {x}).Concat(AllControls(x)))
    End Function

    ''' <summary>The text of a message box (Mono draws it, so it is read from the form's field).</summary>
    Private Shared Function MessageText(ByVal f As Form) As String
        ' The field is looked up on the form's own runtime type; any form type that does not
        ' declare it gives Nothing here.
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' Ordinary dialogs have no such field; they yield an empty message rather than an error.
        If fi Is Nothing Then Return ""
        Return CStr(fi.GetValue(f))
    End Function

    ''' <summary>
    ''' Path of the temp folder holding the generated clips. It is kept for the whole test run, so
    ''' ffmpeg makes them only once per process.
    ''' </summary>
    Private Shared madeClips As String

    ''' <summary>
    ''' Two MPEG clips, an AVI clip (one second, 320x240, with sound, made once by ffmpeg) and a
    ''' text file, copied to "clips" in the working folder.
    ''' </summary>
    Private Shared Function MakeClips(ByVal dir As String) As String
        ' Only the first call in the process generates the clips; later calls skip straight to
        ' copying.
        If madeClips Is Nothing Then
            ' The "N" format gives 32 hex digits without dashes, which keeps the folder name
            ' unique and free of separators.
            madeClips = Path.Combine(Path.GetTempPath(), "encit-clips-" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(madeClips)
            For Each n As String In New String() {"clip1.mpg", "clip2.mpg", "clip3.avi"}
                ' The first input is a one-second 320x240 test pattern at 25 fps and the second a
                ' one-second sine tone; -shortest ends the output at the shorter stream. ffmpeg
                ' picks the container from the extension. WaitForExit makes sure each file is
                ' complete before anything copies it.
                Process.Start("ffmpeg", "-loglevel error -f lavfi -i testsrc=duration=1:size=320x240:rate=25 -f lavfi -i sine=duration=1 -shortest " & Path.Combine(madeClips, n)).WaitForExit()
            Next
            ' A non-media file, used to check that listing and dropping pass it over.
            File.WriteAllText(Path.Combine(madeClips, "notes.txt"), "x")
        End If
        ' Each test gets its own copy under its working folder, so deleting or adding files there
        ' never touches the shared originals.
        Dim clips As String = Path.Combine(dir, "clips")
        Directory.CreateDirectory(clips)
        ' File.Copy without overwrite throws if a file is already there, so this is meant to be
        ' called once per working folder.
        For Each f As String In Directory.GetFiles(madeClips)
            File.Copy(f, Path.Combine(clips, Path.GetFileName(f)))
        Next
        Return clips
    End Function

    ''' <summary>
    ''' The program starts "Engines\ffmpeg.exe" from its working folder, one file name to Mono, so
    ''' the stand-in built beside the tests is put in Engines and linked under that name, as in stubs/
    ''' (Mono reads a backslash in the arguments as an escape, hence the doubled one).
    ''' </summary>
    Private Shared Sub CopyFfmpeg(ByVal dir As String)
        ' The real file goes in an Engines subfolder of the working folder.
        Directory.CreateDirectory(Path.Combine(dir, "Engines"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Engines", "ffmpeg.exe"), Path.Combine(dir, "Engines", "ffmpeg.exe"))
        ' ln is given a relative target and link name, and the started process inherits this
        ' process's current directory. The link therefore only resolves when that directory is the
        ' working folder.
        Process.Start("ln", "-s Engines/ffmpeg.exe Engines\\ffmpeg.exe").WaitForExit()
    End Sub

    ''' <summary>
    ''' The source list is taken to be the first MyListView placed in grpBox1.
    ''' </summary>
    Private Shared Function Src(ByVal frm As MainFrm) As ListView
        Return frm.grpBox1.Controls.OfType(Of MyListView)().First()
    End Function

    ''' <summary>
    ''' The encode list is taken to be the last DataGridView in grpOutput.
    ''' </summary>
    Private Shared Function Grid(ByVal frm As MainFrm) As DataGridView
        Return frm.grpOutput.Controls.OfType(Of DataGridView)().Last()
    End Function

    ''' <summary>
    ''' The Filename cell of each grid row, in display order; most assertions compare these arrays.
    ''' </summary>
    Private Shared Function Names(ByVal frm As MainFrm) As String()
        Return Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Filename").Value)).ToArray
    End Function

    ''' <summary>Raises a control's event through its protected On... method.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal onMethod As String, ByVal e As EventArgs)
        Try
            ' The method is looked up with the exact runtime type of e as its single parameter, so
            ' OnMouseDown is found with a MouseEventArgs and OnKeyDown with a KeyEventArgs.
            ' NonPublic is needed because the On... methods are protected. If no overload matches,
            ' GetMethod returns Nothing and the call fails with a NullReferenceException instead.
            target.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
        Catch ex As TargetInvocationException
            ' Reflection wraps any exception thrown by the handler, so the inner one is thrown to
            ' show the program's own error in the test result.
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>Lists a folder the way a user does: picks it from the recent folders of the Source box.</summary>
    Private Shared Sub ChooseFolder(ByVal frm As MainFrm, ByVal folder As String)
        ' Inserting at the top reproduces how a recent folder sits in the box.
        frm.CmbSrcPath.Items.Insert(0, folder)
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which a ComboBox
        ' only raises for a user's choice, so the event is raised by hand below.
        frm.CmbSrcPath.SelectedIndex = 0
        Raise(frm.CmbSrcPath, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    Private Shared Sub SelectClips(ByVal frm As MainFrm, ByVal ParamArray clips() As String)
        For Each it As ListViewItem In Src(frm).Items
            ' Every item is set, so items that are not named become deselected; names are matched
            ' against the item text, extension included.
            it.Selected = clips.Contains(it.Text)
        Next
    End Sub

    ''' <summary>
    ''' Lists the clips folder and adds the named clips with the Add button, which takes the focus
    ''' from the list first, as a click does.
    ''' </summary>
    Private Shared Sub AddClips(ByVal frm As MainFrm, ByVal dir As String, ByVal ParamArray clips() As String)
        ' MakeClips copies into dir, so AddClips can only be used once per test.
        ChooseFolder(frm, MakeClips(dir))
        ' Focusing the list and then the Add button makes the list lose focus between selecting
        ' and clicking, in the order a real mouse click gives.
        Src(frm).Focus()
        SelectClips(frm, clips)
        frm.cmdAdd.Focus()
        frm.cmdAdd.PerformClick()
    End Sub

    ''' <summary>A right click on a source item, which opens its context menu.</summary>
    Private Shared Sub RightClick(ByVal frm As MainFrm, ByVal clip As String)
        ' First throws when the clip is not listed, which fails the test at the point of the
        ' mistake.
        Dim it As ListViewItem = Src(frm).Items.Cast(Of ListViewItem).First(Function(i) i.Text = clip)
        it.Selected = True
        ' Two pixels inside the item's top-left corner, so the list's hit test lands on this item
        ' and not on its edge.
        Dim p As Point = it.Bounds.Location + New Size(2, 2)
        ' Arguments are button, click count, x, y and wheel delta.
        Raise(Src(frm), "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0))
        ' The handler opens the menu; it is closed again so it does not stay on screen, and tests
        ' click its items afterwards with PerformClick.
        frm.cMenu1.Close()
    End Sub

    ''' <summary>A left click in the middle of a grid cell, which opens the cell menu; the menu is closed again.</summary>
    Private Shared Sub ClickCell(ByVal frm As MainFrm, ByVal col As String, ByVal row As Integer)
        ' With cutOverflow False the full cell rectangle is returned; a cell that is scrolled out
        ' of view gives an empty rectangle, and the click then falls at the grid's top-left
        ' corner.
        Dim r As Rectangle = Grid(frm).GetCellDisplayRectangle(Grid(frm).Columns(col).Index, row, False)
        ' The middle of the cell: for a cell at X 100 that is 60 wide, x = 100 + 60 \ 2 = 130
        ' (integer division).
        Raise(Grid(frm), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0))
        frm.dgcMenu.Close()
    End Sub

    ''' <summary>Selects exactly the given grid rows.</summary>
    Private Shared Sub SelectRows(ByVal frm As MainFrm, ByVal ParamArray rows() As Integer)
        ' Called with no row numbers, this leaves nothing selected, which the cell-menu tests need
        ' before they click.
        Grid(frm).ClearSelection()
        For Each r As Integer In rows
            ' An index past the last row throws ArgumentOutOfRangeException.
            Grid(frm).Rows(r).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Stand-in for a media player or script editor: a script in the working folder that writes
    ''' its arguments to the given log.
    ''' </summary>
    Private Shared Function RecorderScript(ByVal dir As String, ByVal log As String) As String
        ' The script appends one line per run, holding every argument it was given.
        Dim script As String = Path.Combine(dir, "recorder.sh")
        ' "$@" in double quotes passes the arguments as given, and the single-quoted log path
        ' keeps spaces in the folder name from splitting it.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & Path.Combine(dir, log) & "'" & vbLf)
        ' The execute bit lets the program start the script directly as a program.
        Process.Start("chmod", "+x " & script).WaitForExit()
        Return script
    End Function

    ''' <summary>
    ''' Polls cond for up to 10 seconds and returns its final value, so False means the wait timed
    ''' out.
    ''' </summary>
    Private Shared Function WaitFor(ByVal cond As Func(Of Boolean)) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew
        While Not cond() AndAlso sw.ElapsedMilliseconds < 10000
            ' Pumping messages while waiting lets UI-thread work, the dialog timer and the
            ' program's own timers keep running.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return cond()
    End Function

#End Region

#Region " Source list "

    <Fact>
    Public Sub RecentFolderIsListedAndRefreshed()
        WithForm(Sub(frm, dir)
                     Dim clips As String = MakeClips(dir)
                     ChooseFolder(frm, clips)
                     ' notes.txt is left out, and the three clips appear in this order.
                     Assert.Equal(New String() {"clip1.mpg", "clip2.mpg", "clip3.avi"}, Src(frm).Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
                     ' The chosen folder stays at the top of the recent folders.
                     Assert.Equal(clips, frm.CmbSrcPath.Items(0))
                     ' Refresh re-reads the folder, so a file added afterwards shows up. Its
                     ' content is not media at all, so listing goes by extension alone.
                     File.WriteAllText(Path.Combine(clips, "clip4.vob"), "x")
                     frm.btnRefresh.PerformClick()
                     Assert.Equal(4, Src(frm).Items.Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub FoldersChosenInTheBrowserAreShownAndUsed()
        WithForm(Sub(frm, dir)
                     Dim clips As String = MakeClips(dir)
                     Dim chosen As String = Nothing
                     ' Mono's folder browser keeps the path picked in its tree on the dialog object.
                     Answer = Sub(f)
                                  ' The owner field links the dialog's form back to its
                                  ' FolderBrowserDialog object.
                                  Dim owner As Object = GetType(CommonDialog).Assembly.GetType("System.Windows.Forms.CommonDialog+DialogForm").GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
                                  CType(owner, FolderBrowserDialog).SelectedPath = chosen
                                  Press(f, "OK")
                              End Sub
                     ' Starting from the working folder makes the browsed clips folder a real
                     ' change.
                     ChooseFolder(frm, dir)
                     chosen = clips
                     frm.btnSrcPath.PerformClick()
                     Assert.Equal(clips, frm.CmbSrcPath.Text)
                     ' Picking a folder in the browser only changes the box text, so the list is
                     ' refreshed before counting the three clips.
                     frm.btnRefresh.PerformClick()
                     Assert.Equal(3, Src(frm).Items.Count)
                     frm.cmbOutputPath.Text = dir
                     ' FullName gives the absolute path, the same form the box is expected to hold
                     ' after the browse.
                     chosen = Directory.CreateDirectory(Path.Combine(dir, "out")).FullName
                     frm.cmdOutputDir.PerformClick()
                     Assert.Equal(chosen, frm.cmbOutputPath.Text)
                 End Sub)
    End Sub

    <Theory>
    <InlineData(".mpg", True), InlineData(".vob", True), InlineData(".avi", True), InlineData(".ts", True)>
    <InlineData(".flv", True), InlineData(".mp4", True), InlineData(".avs", True), InlineData(".cda", True)>
    <InlineData(".txt", False), InlineData(".kdp", False), InlineData(".mkv", False), InlineData(".mpg.bak", False)>
    Public Sub OnlySourceTypesAreListed(ByVal ext As String, ByVal listed As Boolean)
        ' Each case lists a folder holding a single file, so a count of 1 means that extension is
        ' listed. .mpg.bak shows that only the final extension counts; project files (.kdp) are
        ' not listed.
        WithForm(Sub(frm, dir)
                     Dim folder As String = Path.Combine(dir, "one")
                     Directory.CreateDirectory(folder)
                     File.WriteAllText(Path.Combine(folder, "a" & ext), "x")
                     ChooseFolder(frm, folder)
                     Assert.Equal(listed, Src(frm).Items.Count = 1)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartOffersToCreateAMissingOutputFolder()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg")
                     ' Both out and out/new are missing, so the program has to offer to create
                     ' them.
                     Dim outDir As String = Path.Combine(dir, "out", "new")
                     frm.cmbOutputPath.Text = outDir
                     ' Declining the offer must leave the file system untouched.
                     Answer = Sub(f) Press(f, "No")
                     frm.cmdGo.PerformClick()
                     ' The dialog is matched by its caption at the start of the log entry.
                     Assert.StartsWith("Create Output Directory", Dialogs(0))
                     Assert.False(Directory.Exists(outDir))
                 End Sub)
    End Sub

    <Fact>
    Public Sub InfoShowsTheMediaInformation()
        WithForm(Sub(frm, dir)
                     ChooseFolder(frm, MakeClips(dir))
                     SelectClips(frm, "clip1.mpg")
                     ' Info becomes available once a clip is selected.
                     Assert.True(frm.btnInfo.Enabled)
                     frm.btnInfo.PerformClick()
                     ' The fields fill in asynchronously, so the test waits until the size label
                     ' has text.
                     Assert.True(WaitFor(Function() frm.lblVideoSize.Text <> ""))
                     ' The clip was generated at 320x240 and one second long.
                     Assert.StartsWith("320x240", frm.lblVideoSize.Text)
                     Assert.Equal("00:00:01", frm.lblVideoLength.Text)
                     ' The values stay beside their captions however often a new clip is picked.
                     For Each clip As String In New String() {"clip3.avi", "clip2.mpg", "clip3.avi"}
                         ' Alternating between the two formats re-fills the labels each time,
                         ' which is when they could drift away from their captions.
                         SelectClips(frm, clip)
                         frm.btnInfo.PerformClick()
                     Next
                     ' Each value label must share its top with its caption label.
                     Assert.Equal(frm.Label14.Top, frm.lblVideoFormat.Top)
                     Assert.Equal(frm.Label18.Top, frm.lblAudioBitrate.Top)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllAndSelectNone()
        WithForm(Sub(frm, dir)
                     ChooseFolder(frm, MakeClips(dir))
                     frm.cmdSelAll.PerformClick()
                     Assert.Equal(3, Src(frm).SelectedItems.Count)
                     frm.cmdSelNone.PerformClick()
                     Assert.Equal(0, Src(frm).SelectedItems.Count)
                 End Sub)
    End Sub

#End Region

#Region " Adding clips "

    <Fact>
    Public Sub AddButtonMakesARowPerSelectedClip()
        WithForm(Sub(frm, dir)
                     ' Only the two selected clips become rows, named without their extension.
                     AddClips(frm, dir, "clip1.mpg", "clip3.avi")
                     Assert.Equal(New String() {"clip1", "clip3"}, Names(frm))
                     ' clip3.avi lasts 1.04 s; an entered duration of 1.5 s is kept as it is.
                     Assert.Equal("00:00:01.0", CStr(Grid(frm)("DUR", 1).Value))
                     ' A duration entered on the tabs applies to clips added from now on.
                     frm.chkDuration.Checked = True
                     frm.txtClipDuration.Value = 1.5D
                     ' Yes accepts whatever question the program asks when the entered duration is
                     ' applied.
                     Answer = Sub(f) Press(f, "Yes")
                     SelectClips(frm, "clip1.mpg")
                     ' The new row is appended as row 2, after the two added before.
                     frm.cmdAdd.PerformClick()
                     Assert.Equal("00:00:01.5", CStr(Grid(frm)("DUR", 2).Value))
                 End Sub)
    End Sub

    <Fact>
    Public Sub AddWithNothingSelectedGetsTheProgramsMessage()
        WithForm(Sub(frm, dir)
                     ' The working folder is listed with nothing selected, so Add has no clips to
                     ' take.
                     ChooseFolder(frm, Path.Combine(dir))
                     frm.cmdAdd.PerformClick()
                     ' Exactly one dialog appeared: the program's own message, answered with OK by
                     ' default.
                     Assert.Equal(New String() {"File Selection Error: Please select at least 1 file."}, Dialogs.ToArray)
                     Assert.Equal(0, Grid(frm).Rows.Count)
                 End Sub)
    End Sub

    ''' <summary>
    ''' A clip becomes a row holding the active preset and the settings on the tabs; a name
    ''' already in the list gets a number, and a setting on a disabled control is stored as "-".
    ''' </summary>
    <Fact>
    Public Sub ClipBecomesARowWithTheTabSettings()
        WithForm(Sub(frm, dir)
                     ' Disabled before adding, so the GOP cell of the new row must be stored as
                     ' "-".
                     frm.cmbGOP_Size.Enabled = False
                     AddClips(frm, dir, "clip2.mpg")
                     SelectClips(frm, "clip2.mpg")
                     ' Adding clip2 a second time makes row 1, whose Clip number is 2 and whose
                     ' Filename gets a number to stay distinct.
                     frm.cmdAdd.PerformClick()
                     Dim r As DataGridViewRow = Grid(frm).Rows(1)
                     Dim cell = Function(col As String) CStr(r.Cells(col).Value)
                     ' JobType holds the index of the active preset, as text.
                     Assert.Equal(New String() {"2", Path.Combine(dir, "clips", "clip2.mpg"), "0", CStr(frm.cmbPresets.SelectedIndex)},
                                  New String() {cell("Clip"), cell("FullPath"), cell("ClipDurInSecs"), cell("JobType")})
                     Assert.NotEqual("clip2", cell("Filename"))
                     Assert.StartsWith("clip2", cell("Filename"))
                     Assert.Equal(New String() {frm.cmbResolution.Text, frm.cmbAspectRatio.Text, frm.txtFrameRate.Text, frm.cmbVideoBitrate.Text, "-", frm.cmbAudioCodec.Text, frm.cmbAudioBitrate.Text},
                                  New String() {cell("Resolution"), cell("AR"), cell("FPS"), cell("BR(v)"), cell("GOP"), cell("Codec"), cell("BR(a)")})
                     ' Booleans, which Mono draws as ticks: the preset's Hi Quality, Re-Encode and Demux.
                     Assert.Equal(New Object() {True, False, True, False, True}, CheckCells.Select(Function(c) r.Cells(c).Value).ToArray)
                 End Sub)
    End Sub

    ''' <summary>
    ''' Names of the check-box columns, in the order the expected values are listed.
    ''' </summary>
    Private Shared ReadOnly CheckCells As String() = {"Hi-Q", "2-Pass", "Encode", "- Ad(s)", "Demux"}

    <Fact>
    Public Sub HiQTogglesOnADoubleClickNotOnAClick()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg")
                     ' A double-click on Hi-Q flips the value that
                     ' ClipBecomesARowWithTheTabSettings shows as True to False.
                     Raise(Grid(frm), "OnCellDoubleClick", New DataGridViewCellEventArgs(Grid(frm).Columns("Hi-Q").Index, 0))
                     Assert.Equal(CObj(False), Grid(frm).Rows(0).Cells("Hi-Q").Value)
                     ' A click on the box (Mono's content click) leaves it as it is once the current cell moves on.
                     Grid(frm).CurrentCell = Grid(frm).Rows(0).Cells("Hi-Q")
                     ' Moving the current cell away afterwards commits any pending edit, so the
                     ' value checked is the one kept.
                     Raise(Grid(frm), "OnCellContentClick", New DataGridViewCellEventArgs(Grid(frm).Columns("Hi-Q").Index, 0))
                     Grid(frm).CurrentCell = Grid(frm).Rows(0).Cells("DUR")
                     Assert.Equal(CObj(False), Grid(frm).Rows(0).Cells("Hi-Q").Value)
                 End Sub)
    End Sub

    ''' <summary>
    ''' The crop/pad/resize string: with Keep Aspect Ratio the source's shape is fitted into the
    ''' preset's frame by cropping or padding top and bottom; without it the frame size alone.
    ''' </summary>
    <Theory>
    <InlineData(0, "320x240", True, "-s 720x640 -croptop 80 -cropbottom 80")>
    <InlineData(0, "640x360", True, "-s 720x480")>
    <InlineData(1, "640x360", True, "-s 720x360 -padtop 60 -padbottom 60")>
    <InlineData(1, "320x240", False, " -s 720x480 ")>
    Public Sub CropPadResizeStringFitsTheSource(ByVal preset As Integer, ByVal size As String, ByVal keepShape As Boolean, ByVal expected As String)
        WithForm(Sub(frm, dir)
                     Dim folder As String = Path.Combine(dir, "src")
                     Directory.CreateDirectory(folder)
                     ' Video only, at the size under test; the clip's shape is what drives the
                     ' crop or pad.
                     Process.Start("ffmpeg", "-loglevel error -f lavfi -i testsrc=duration=1:size=" & size & ":rate=25 " & Path.Combine(folder, "c.mpg")).WaitForExit()
                     ' The preset and Keep Aspect Ratio are set before adding, because the row
                     ' copies them when it is made.
                     frm.cmbPresets.SelectedIndex = preset
                     frm.chkKeepDAR.Checked = keepShape
                     ChooseFolder(frm, folder)
                     SelectClips(frm, "c.mpg")
                     frm.cmdAdd.PerformClick()
                     Assert.Equal(expected, CStr(Grid(frm).Rows(0).Cells("CropPadSize").Value))
                 End Sub)
    End Sub

    ''' <summary>An .flv source, whose video line has no "[SAR ... DAR ...]" part: its size and shape (4:3) are still read.</summary>
    <Fact>
    Public Sub FlvSourceBecomesARowFittedToItsSize()
        WithForm(Sub(frm, dir)
                     Dim folder As String = Path.Combine(dir, "src")
                     Directory.CreateDirectory(folder)
                     ' A 320x240 clip with sound, so its expected crop string matches the first
                     ' case of CropPadResizeStringFitsTheSource.
                     Process.Start("ffmpeg", "-loglevel error -f lavfi -i testsrc=duration=1:size=320x240:rate=25 -f lavfi -i sine=duration=1 -shortest " & Path.Combine(folder, "c.flv")).WaitForExit()
                     frm.cmbPresets.SelectedIndex = 0
                     ChooseFolder(frm, folder)
                     SelectClips(frm, "c.flv")
                     frm.cmdAdd.PerformClick()
                     Assert.Equal({"c", "00:00:01.0", "-s 720x640 -croptop 80 -cropbottom 80"}, {"Filename", "DUR", "CropPadSize"}.Select(Function(c) CStr(Grid(frm).Rows(0).Cells(c).Value)).ToArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub DroppedMediaFilesBecomeRows()
        WithForm(Sub(frm, dir)
                     Dim clips As String = MakeClips(dir)
                     Dim files As String() = {Path.Combine(clips, "clip1.mpg"), Path.Combine(clips, "notes.txt"), Path.Combine(clips, "clip3.avi")}
                     ' A FileDrop with two clips and notes.txt; the text file must be skipped.
                     Dim data As New DataObject(DataFormats.FileDrop, files)
                     ' Arguments are data, key state, x, y, allowed effects and the current
                     ' effect, which starts as None.
                     Dim drag As New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy, DragDropEffects.None)
                     ' DragEnter must accept the files by setting the effect to Copy.
                     Raise(frm, "OnDragEnter", drag)
                     Assert.Equal(DragDropEffects.Copy, drag.Effect)
                     Raise(frm, "OnDragDrop", drag)
                     Assert.Equal(New String() {"clip1", "clip3"}, Names(frm))
                 End Sub)
    End Sub

    <Fact>
    Public Sub MediaDroppedWithAProjectGoesIntoTheFirstProject()
        WithForm(Sub(frm, dir)
                     Dim clips As String = MakeClips(dir)
                     Dim kdp As String = Path.Combine(dir, "empty.kdp")
                     ' A project file holding only its version header, with the version taken from
                     ' the running program.
                     File.WriteAllText(kdp, "<FileVersion=" & AppInfo.version.ToString & ">" & vbCrLf)
                     Dim drag As New DragEventArgs(New DataObject(DataFormats.FileDrop, {kdp, Path.Combine(clips, "clip1.mpg")}), 0, 10, 10, DragDropEffects.Copy, DragDropEffects.None)
                     ' With a project among the dropped files, the clips are not added as rows
                     ' straight away.
                     Raise(frm, "OnDragDrop", drag)
                     Assert.Empty(Names(frm))
                     ' Opening the first entry of the Projects menu brings up the clip dropped
                     ' with it.
                     frm.tsmiProjects.DropDownItems(0).PerformClick()
                     Assert.Equal(New String() {"clip1"}, Names(frm))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ScriptTemplateAddsTheClipAsAScriptThatEncodes()
        WithForm(Sub(frm, dir)
                     ' The program lists "Scripts\" and reads "Scripts\plain.avs": one name each to Mono.
                     Directory.CreateDirectory(Path.Combine(dir, "Scripts"))
                     ' The template holds the %SourceFile% placeholder, which the program replaces
                     ' with the clip's path.
                     File.WriteAllText(Path.Combine(dir, "Scripts", "plain.avs"), "DirectShowSource(%SourceFile%)")
                     Process.Start("ln", "-s Scripts Scripts\\").WaitForExit()
                     ' The generated script is written under this temp folder; the setting is
                     ' reset in Finally even when adding fails.
                     My.Settings.sDefaultTempPath = Path.Combine(dir, "temp")
                     Try
                         ChooseFolder(frm, MakeClips(dir))
                         SelectClips(frm, "clip1.mpg")
                         ' The template submenu is filled on hover; Single also checks that
                         ' exactly one template is offered.
                         Raise(frm.mnuAddToScript, "OnMouseHover", EventArgs.Empty)
                         Dim item As ToolStripItem = frm.mnuAddToScript.DropDownItems.Cast(Of ToolStripItem).Single()
                         Assert.Equal("plain.avs", item.Text)
                         item.PerformClick()
                     Finally
                         My.Settings.sDefaultTempPath = ""
                     End Try
                     Dim r As DataGridViewRow = Grid(frm).Rows(0)
                     Assert.Equal("clip1", r.Cells("Filename").Value)
                     Dim script As String = CStr(r.Cells("FullPath").Value)
                     Assert.EndsWith("clip1.avs", script)
                     ' The placeholder becomes the clip's full path in double quotes.
                     Assert.Equal("DirectShowSource(""" & Path.Combine(dir, "clips", "clip1.mpg") & """)", File.ReadAllText(script))
                     RunJobsTests.Engines(dir)
                     frm.cmbOutputPath.Text = Directory.CreateDirectory(Path.Combine(dir, "out")).FullName
                     ' Process console windows are left open so the job can run; any other dialog
                     ' gets OK.
                     Answer = Sub(f) If Not TypeOf f Is ProcessConsole Then Press(f, "OK")
                     frm.cmdGo.PerformClick()
                     ' Go is enabled again once the job has ended; ended stays False if that takes
                     ' over 10 seconds.
                     Dim ended As Boolean = WaitFor(Function() frm.cmdGo.Enabled)
                     ' The console listens to every process started; one left open would block the next test's.
                     frm.OwnedForms.OfType(Of ProcessConsole).ToList().ForEach(Sub(f) f.Close())
                     Assert.True(ended, "still running")
                     ' The row's Comments cell reports the finished job.
                     Assert.StartsWith("Re-encode/Demux Done! ", CStr(r.Cells("Comments").Value))
                 End Sub)
    End Sub

#End Region

#Region " Source context menu "

    <Fact>
    Public Sub PlaySourceStartsTheMediaPlayer()
        ' The file player setting points at the recorder script, so the log shows what the program
        ' started it with.
        RunWithSetting("sFilePlayer", Sub(frm, dir)
                                          ChooseFolder(frm, MakeClips(dir))
                                          RightClick(frm, "clip3.avi")
                                          frm.mnuPlaySrc.PerformClick()
                                          Assert.True(WaitFor(Function() File.Exists(Path.Combine(dir, "ran.log"))))
                                          ' The player received the clip's full path as its only
                                          ' argument.
                                          Assert.Equal(Path.Combine(dir, "clips", "clip3.avi"), File.ReadAllText(Path.Combine(dir, "ran.log")).Trim)
                                      End Sub)
    End Sub

    <Fact>
    Public Sub PlaySourceWithTheSystemDefaultHandsTheFileToTheSystem()
        ' The setting is emptied here rather than pointed at the recorder.
        RunWithSetting("sFilePlayer", Sub(frm, dir)
                                          ChooseFolder(frm, MakeClips(dir))
                                          RightClick(frm, "clip3.avi")
                                          frm.mnuPlaySrc.PerformClick()
                                          ' Mono's opener starts programs only; ProcessStarter shows its refusal (see README).
                                          Assert.Equal(New String() {"Encode_It: Access denied"}, Dialogs.ToArray)
                                      End Sub, "")
    End Sub

    <Fact>
    Public Sub EditOpensTheScriptInTheEditor()
        ' The script editor setting points at the recorder, so the log shows the file handed to
        ' it.
        RunWithSetting("sScriptEditor", Sub(frm, dir)
                                            Dim clips As String = MakeClips(dir)
                                            ' An .avs file in the listed folder is what enables
                                            ' Edit in the source menu.
                                            File.WriteAllText(Path.Combine(clips, "job.avs"), "x")
                                            ChooseFolder(frm, clips)
                                            RightClick(frm, "job.avs")
                                            Assert.True(frm.mnuEditItem.Enabled)
                                            frm.mnuEditItem.PerformClick()
                                            Assert.True(WaitFor(Function() File.Exists(Path.Combine(dir, "ran.log"))))
                                            Assert.Equal(Path.Combine(clips, "job.avs"), File.ReadAllText(Path.Combine(dir, "ran.log")).Trim)
                                        End Sub)
    End Sub

    ''' <summary>Sets a program setting (by default to the recorder script) before the window is made.</summary>
    Private Shared Sub RunWithSetting(ByVal setting As String, ByVal work As Action(Of MainFrm, String), Optional ByVal value As String = Nothing)
        ' The current value is kept so it can be restored in Finally, even when the work fails.
        Dim old As String = CStr(My.Settings(setting))
        Try
            WithForm(Sub(frm, dir)
                         ' The window made by WithForm has already read its settings, so it is
                         ' disposed and a new one is made once the setting is changed.
                         frm.Dispose()
                         ' If(value, ...) uses the recorder script only when value is Nothing; an
                         ' empty string passed by a caller is stored as it is.
                         My.Settings(setting) = If(value, RecorderScript(dir, "ran.log"))
                         ' After disposal the default instance is rebuilt on this access and reads
                         ' the new setting.
                         Using frm2 As MainFrm = My.MyProject.Forms.MainFrm
                             frm2.Show()
                             Application.DoEvents()
                             work(frm2, dir)
                         End Using
                     End Sub)
        Finally
            My.Settings(setting) = old
        End Try
    End Sub

    <Fact>
    Public Sub DeleteFileRemovesItFromDiskAndList()
        WithForm(Sub(frm, dir)
                     Dim clips As String = MakeClips(dir)
                     ChooseFolder(frm, clips)
                     RightClick(frm, "clip2.mpg")
                     ' Yes confirms the deletion prompt.
                     Answer = Sub(f) Press(f, "Yes")
                     frm.mnuItemDel.PerformClick()
                     Assert.False(File.Exists(Path.Combine(clips, "clip2.mpg")))
                     ' The file is gone from disk and the list shrinks from 3 to 2.
                     Assert.Equal(2, Src(frm).Items.Count)
                 End Sub)
    End Sub

#End Region

#Region " Encode list grid "

    <Fact>
    Public Sub QuickEditAppliesTheValueToEverySelectedRow()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg", "clip2.mpg", "clip3.avi")
                     ' Rows 0 and 2 are selected and row 1 is not, so the untouched middle row
                     ' tells whether the edit spread too far.
                     SelectRows(frm, 0, 2)
                     Answer = Sub(f)
                                  ' The quick edit window's first combo box takes the new audio
                                  ' bitrate.
                                  f.Controls.OfType(Of ComboBox)().First().Text = "128"
                                  Press(f, "OK")
                              End Sub
                     Dim col As Integer = Grid(frm).Columns("BR(a)").Index
                     Dim before As String = CStr(Grid(frm).Rows(1).Cells(col).Value)
                     ' Double-clicking row 0's cell opens the quick edit window.
                     Raise(Grid(frm), "OnCellDoubleClick", New DataGridViewCellEventArgs(col, 0))
                     ' Rows 0 and 2 get 128 and row 1 keeps its old value.
                     Assert.Equal(New String() {"128", before, "128"}, Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub FilenameEditRenamesOnlyTheClickedRow()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg", "clip2.mpg")
                     SelectRows(frm, 0, 1)
                     Answer = Sub(f)
                                  If f.Text = "Edit Filename" Then
                                      ' The edit window has a control named Textbox1 that holds
                                      ' the new name.
                                      f.Controls("Textbox1").Text = "renamed"
                                      ' BeginInvoke queues the OK press until this tick has
                                      ' returned, so it runs from the edit window's own message
                                      ' loop.
                                      f.BeginInvoke(New Action(Sub() Press(f, "OK")))
                                  Else
                                      ' The error leaves the edit window open.
                                      Press(f, "OK")
                                      ' After the error's OK, the edit window is closed by hand so
                                      ' the test can go on.
                                      Application.OpenForms.Cast(Of Form).First(Function(x) x.Text = "Edit Filename").Close()
                                  End If
                              End Sub
                     ' Both rows are selected, but only the double-clicked row 0 may be renamed.
                     Raise(Grid(frm), "OnCellDoubleClick", New DataGridViewCellEventArgs(Grid(frm).Columns("Filename").Index, 0))
                     Assert.Equal(New String() {"renamed", "clip2"}, Names(frm))
                     ' No Filename Error dialog was logged.
                     Assert.DoesNotContain(Dialogs, Function(d) d.StartsWith("Filename Error"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ResolutionEditChangesOnlyTheSizeOfTheCommand()
        WithForm(Sub(frm, dir)
                     Dim folder As String = Path.Combine(dir, "src")
                     Directory.CreateDirectory(folder)
                     Process.Start("ffmpeg", "-loglevel error -f lavfi -i testsrc=duration=1:size=640x360:rate=25 " & Path.Combine(folder, "c.mpg")).WaitForExit()
                     ' MPEG-4 with Keep Aspect Ratio and a 640x360 source gives a padded command,
                     ' which is asserted below.
                     frm.cmbPresets.SelectedItem = "MPEG-4"
                     frm.chkKeepDAR.Checked = True
                     ChooseFolder(frm, folder)
                     SelectClips(frm, "c.mpg")
                     frm.cmdAdd.PerformClick()
                     SelectRows(frm, 0)
                     Dim before As String = CStr(Grid(frm)("CropPadSize", 0).Value)
                     Answer = Sub(f)
                                  ' The resolution window has controls named widthBox and
                                  ' heightBox.
                                  f.Controls("widthBox").Text = "640"
                                  f.Controls("heightBox").Text = "480"
                                  Press(f, "OK")
                              End Sub
                     Raise(Grid(frm), "OnCellDoubleClick", New DataGridViewCellEventArgs(Grid(frm).Columns("Resolution").Index, 0))
                     Assert.Equal("640 x 480", CStr(Grid(frm)("Resolution", 0).Value))
                     Assert.Contains(" -pad", before)
                     ' Only the "-s WxH" part may change; the padding in the command stays as it
                     ' was.
                     Assert.Equal(System.Text.RegularExpressions.Regex.Replace(before, "-s \d*x\d*", "-s 640x480"), CStr(Grid(frm)("CropPadSize", 0).Value))
                 End Sub)
    End Sub

    <Fact>
    Public Sub QuickEditFromTheCellMenuStaysAndDeleteKeyRemovesRows()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg", "clip2.mpg")
                     ' Nothing is selected before the clicks, so the menu acts on the clicked
                     ' cell.
                     SelectRows(frm)
                     ' A double-click; the second press is on the cell the first made current.
                     ClickCell(frm, "GOP", 0)
                     ClickCell(frm, "GOP", 0)
                     Answer = Sub(f)
                                  f.Controls.OfType(Of ComboBox)().First().Text = "12"
                                  Press(f, "OK")
                              End Sub
                     frm.dgcMI_Edit.PerformClick()
                     ' Clicking row 1 moves off row 0, so its edited value is committed before it
                     ' is read.
                     ClickCell(frm, "GOP", 1)
                     Assert.Equal("12", CStr(Grid(frm)("GOP", 0).Value))
                     ' The Delete key goes to whichever control holds the focus, as a real key
                     ' press would; the last clicked row, clip2, is removed.
                     Raise(AllControls(frm).First(Function(c) c.Focused), "OnKeyDown", New KeyEventArgs(Keys.Delete))
                     Assert.Equal(New String() {"clip1"}, Names(frm))
                 End Sub)
    End Sub

    ''' <summary>
    ''' Adds a clip with crop on (left 8) and opens its crop/pad window the way a user does: Quick
    ''' Edit from the cell menu of the row's " - | +".
    ''' </summary>
    Private Shared Sub QuickEditCropPad(ByVal frm As MainFrm, ByVal dir As String)
        ' Keep Aspect Ratio is off and crop is on with left 8 before adding, so the row starts
        ' with that crop.
        frm.chkKeepDAR.Checked = False
        frm.chkCrop.Checked = True
        frm.upDnCropLeft.Value = 8
        AddClips(frm, dir, "clip1.mpg")
        SelectRows(frm)
        ' Two clicks on the same cell: the first makes it current and the second opens the cell
        ' menu.
        ClickCell(frm, " - | +", 0)
        ClickCell(frm, " - | +", 0)
        frm.dgcMI_Edit.PerformClick()
    End Sub

    <Fact>
    Public Sub CropPadWindowShowsThePageAndWritesTheRow()
        WithForm(Sub(frm, dir)
                     Dim shown As Boolean
                     Answer = Sub(f)
                                  ' Searched at any depth, since the control sits inside a nested
                                  ' page of the window.
                                  Dim cropTop As Control = AllControls(f).First(Function(c) c.Name = "upDnCropTop")
                                  ' Where the control is drawn on the screen: inside the window or not.
                                  shown = f.Text = "Edit Crop/Pad Settings" AndAlso f.Bounds.Contains(cropTop.PointToScreen(New Point(1, 1)))
                                  ' Crop top is set to 4 and the bottom pad to 6, with padding
                                  ' switched on.
                                  CType(cropTop, NumericUpDown).Value = 4
                                  CType(AllControls(f).First(Function(c) c.Name = "chkPad"), CheckBox).Checked = True
                                  CType(AllControls(f).First(Function(c) c.Name = "upDnPadBtm"), NumericUpDown).Value = 6
                                  Press(f, "OK")
                              End Sub
                     QuickEditCropPad(frm, dir)
                     Dim r As DataGridViewRow = Grid(frm).Rows(0)
                     Assert.True(shown)
                     ' The row keeps crop left 8 from the main window and adds the values from the
                     ' crop/pad window.
                     Assert.Contains("-croptop 4 ", CStr(r.Cells("CropPadSize").Value))
                     Assert.Contains("-cropleft 8 ", CStr(r.Cells("CropPadSize").Value))
                     Assert.Contains("-padbottom 6", CStr(r.Cells("CropPadSize").Value))
                     ' The " - | +" cell shows that crop and pad are both on.
                     Assert.Equal(" On | On", r.Cells(" - | +").Value)
                     ' The main window's own crop controls keep their values.
                     Assert.Equal(8D, frm.upDnCropLeft.Value)
                     Assert.Equal(0D, frm.upDnCropTop.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CropPadWindowClosedWithoutOkLeavesItsButtonOff()
        WithForm(Sub(frm, dir)
                     ' Closing without OK must change nothing.
                     Answer = Sub(f) f.Close()
                     QuickEditCropPad(frm, dir)
                     ' Only the crop/pad window itself was logged.
                     Assert.Equal(1, Dialogs.Count)
                     ' Its button in the main window stays disabled.
                     Assert.False(frm.btnShowCropPad.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Public Sub RemoveFromListAndDeleteKeyRenumber()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg", "clip2.mpg", "clip3.avi")
                     SelectRows(frm, 0)
                     ' The Remove menu item removes the selected row 0.
                     frm.dgMI_Remove.PerformClick()
                     Assert.Equal(New String() {"clip2", "clip3"}, Names(frm))
                     SelectRows(frm, 1)
                     ' The Delete key on the grid removes the selected row 1, clip3.
                     Raise(Grid(frm), "OnKeyDown", New KeyEventArgs(Keys.Delete))
                     Assert.Equal(New String() {"clip2"}, Names(frm))
                     ' The remaining row is renumbered to 1.
                     Assert.Equal("1", CStr(Grid(frm).Rows(0).Cells("Clip").Value))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllSelectsEveryRow()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg", "clip2.mpg")
                     ' Selection is cleared first so that Select All has rows to select.
                     SelectRows(frm)
                     frm.dgMI_SelectAll.PerformClick()
                     Assert.Equal(2, Grid(frm).SelectedRows.Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub RowsMoveUpAndDown()
        WithForm(Sub(frm, dir)
                     AddClips(frm, dir, "clip1.mpg", "clip2.mpg", "clip3.avi")
                     ' clip3 moves up one place, then clip1 moves down one place.
                     SelectRows(frm, 2)
                     frm.cmdMoveUp.PerformClick()
                     Assert.Equal(New String() {"clip1", "clip3", "clip2"}, Names(frm))
                     SelectRows(frm, 0)
                     frm.cmdMoveDn.PerformClick()
                     Assert.Equal(New String() {"clip3", "clip1", "clip2"}, Names(frm))
                     ' Clip numbers follow the new order, 1 to 3.
                     Assert.Equal(New String() {"1", "2", "3"}, Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Clip").Value)).ToArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ColumnHeaderMenuHidesAndShowsColumns()
        WithForm(Sub(frm, dir)
                     Dim dg As DataGridView = Grid(frm)
                     ' Row index -1 gives the header cell of the Clip column.
                     Dim hdr As Rectangle = dg.GetCellDisplayRectangle(dg.Columns("Clip").Index, -1, False)
                     Raise(dg, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, hdr.X + 2, hdr.Y + 2, 0))
                     ' Nothing comes back when no visible menu holds the item, and the next line
                     ' then fails.
                     Dim menu As ContextMenuStrip = OpenMenu("tsmiShowAll")
                     DirectCast(menu.Items("FPS"), ToolStripMenuItem).PerformClick()
                     Assert.False(dg.Columns("FPS").Visible)
                     ' The hidden column is recorded in the shared string as ":=FPS±".
                     Assert.Contains(":=FPS±", MyConst.hiddenColsStr)
                     ' Show All brings back FPS, and FPS is then hidden again so there is
                     ' something to save on close.
                     menu.Items("tsmiShowAll").PerformClick()
                     Assert.True(dg.Columns("FPS").Visible)
                     DirectCast(menu.Items("FPS"), ToolStripMenuItem).PerformClick()
                     menu.Close()
                     ' The saved setting is restored and saved again afterwards, so later runs
                     ' start with the same columns.
                     Dim saved As String = My.Settings.sHiddenCols
                     ' Closing the window writes the hidden columns to the setting.
                     frm.Close()
                     Assert.Contains(":=FPS±", My.Settings.sHiddenCols)
                     My.Settings.sHiddenCols = saved
                     My.Settings.Save()
                 End Sub)
    End Sub

    ''' <summary>The open context menu holding the item, found among Mono's window handles.</summary>
    Private Shared Function OpenMenu(ByVal item As String) As ContextMenuStrip
        ' Mono keeps a static Hashtable, window_collection, with the native windows keyed by
        ' handle; the keys are copied so that opening or closing windows cannot change them during
        ' the loop.
        Dim windows As Hashtable = CType(GetType(NativeWindow).GetField("window_collection", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Hashtable)
        For Each h As Object In windows.Keys.Cast(Of Object).ToList()
            ' FromHandle returns Nothing for handles without a control, and TryCast drops controls
            ' that are not context menus.
            Dim m As ContextMenuStrip = TryCast(Control.FromHandle(CType(h, IntPtr)), ContextMenuStrip)
            ' The first visible menu that has an item with this key is returned.
            If m IsNot Nothing AndAlso m.Visible AndAlso m.Items.ContainsKey(item) Then Return m
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub RestoreSizeButtonSetsTheDefaultSize()
        WithForm(Sub(frm, dir)
                     ' The window is made larger than its minimum size first, so that the button
                     ' has something to change.
                     frm.Size = frm.MinimumSize + New Size(100, 100)
                     frm.cmdFrmSize.PerformClick()
                     ' The default size is expected to equal the minimum size.
                     Assert.Equal(frm.MinimumSize, frm.Size)
                 End Sub)
    End Sub

#End Region

End Class
