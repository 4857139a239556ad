Imports System.Configuration
Imports System.Drawing
Imports System.Reflection
Imports Encode_It.Data

''' <summary>
''' Options and Help tools: Settings, temporary files, Comskip.ini, the
''' DVD Author Wizard, View Config, theme and colours, users in the encrypted data store,
''' screenshot and About. Each test starts the main window the way the program does and gives back
''' the settings it changes.
''' </summary>
Public Class OptionsTests

    ''' <summary>Runs work on the started main window; the named settings get their old values back afterwards.</summary>
    Private Shared Sub WithForm(ByVal work As Action(Of MainFrm, String), ParamArray ByVal settings() As String)
        ' Old values are taken before the work runs.
        Dim old As New Dictionary(Of String, Object)
        ' The settings are read by name through My.Settings' indexer.
        For Each n As String In settings : old(n) = My.Settings(n) : Next
        Try
            RunInFolder(Sub(dir)
                            ' A dialog still open after two sweeps is one no test expected (a
                            ' failure): it is closed, so the test fails instead of hanging.
                            Dim seen As New HashSet(Of Form)
                            ' A Windows Forms timer, so its ticks run on the UI thread inside any
                            ' modal loop.
                            Dim sweeper As New Timer With {.Interval = 3000}
                            AddHandler sweeper.Tick, Sub()
                                                         ' ToList copies the modal forms first, because
                                                         ' closing a form changes Application.OpenForms.
                                                         For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                                             ' HashSet.Add returns False for a form that was
                                                             ' already seen on an earlier tick, so it has been
                                                             ' open at least 3 s. It is closed 3 to 6 s after it
                                                             ' opened.
                                                             If Not seen.Add(f) Then f.Close()
                                                         Next
                                                     End Sub
                            ' Started before the main window so that dialogs opened during Load
                            ' are swept as well.
                            sweeper.Start()
                            Using frm As MainFrm = My.MyProject.Forms.MainFrm
                                frm.Show()
                                Application.DoEvents()
                                work(frm, dir)
                            End Using
                            sweeper.Stop()
                        End Sub)
        Finally
            ' Restored in Finally, so a failed test still leaves the settings as it found them.
            For Each n As String In settings : My.Settings(n) = old(n) : Next
        End Try
    End Sub

    ''' <summary>Acts on the next modal window opened after count modal ones, which would block the
    ''' test; closes it if act leaves it open.</summary>
    Private Shared Sub OnDialog(ByVal act As Action(Of Form), Optional ByVal count As Integer = 0)
        ' count is the number of modal forms the caller already has open. A step queued from
        ' inside a dialog passes 1, so it waits for the box that dialog opens.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim modal As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                               ' Nothing new yet: the timer keeps ticking.
                               If modal.Count <= count Then Exit Sub
                               t.Stop()
                               ' The last modal form in OpenForms is the most recently opened one.
                               Dim f As Form = modal(modal.Count - 1)
                               Try
                                   ' DoEvents lets the new form finish showing before act works on
                                   ' it.
                                   Application.DoEvents()
                                   act(f)
                               Finally
                                   ' A form act did not close is closed here, also when act
                                   ' throws, so the blocked click can return. act may only read
                                   ' the form, as the TextOf callers do.
                                   If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                               End Try
                           End Sub
        t.Start()
    End Sub

    ''' <summary>The caption and text a message box shows (Mono keeps the text in a field of its form).</summary>
    Private Shared Function TextOf(ByVal f As Form) As String
        ' The caption comes first, then the value of each private string field of the form on its
        ' own line. The callers only use Contains, so extra lines do no harm.
        Dim s As String = f.Text
        For Each fi As FieldInfo In f.GetType.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi.FieldType Is GetType(String) Then s &= vbLf & CStr(fi.GetValue(f))
        Next
        Return s
    End Function

    ''' <summary>A user's choice in a combo box: select, then raise SelectionChangeCommitted.</summary>
    Private Shared Sub Commit(ByVal cmb As ComboBox, ByVal item As String)
        cmb.SelectedItem = item
        ' SelectionChangeCommitted is not raised when SelectedItem is set in code, so it is raised
        ' through the protected method.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cmb, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Polls done for up to 15 s. DoEvents keeps the window and the timers running meanwhile.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(15)
        ' A timeout returns quietly, and the caller's next assertion then fails.
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Walks up from the program's folder to the first folder with a stubs subfolder. Once the root
    ''' is passed, Parent is Nothing and the loop ends in an exception.
    ''' </summary>
    Private Shared Function RepoFolder() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        Loop
        Return d.FullName
    End Function

    ''' <summary>Reloads the data store from its file, as the next start of the program does.</summary>
    Private Class StoreOnDisk
        Inherits KissData
        ''' <summary>
        ''' Going through a class derived from KissData gives access to xDoc and LoadXml.
        ''' </summary>
        Public Shared Sub Reload()
            ' The document in memory is dropped first, so what follows sees only what was written
            ' to the file.
            xDoc = Nothing
            LoadXml()
        End Sub
    End Class

    ' ---- Settings dialog ----

    <Fact>
    Public Sub SettingsDialogSavesTheChoicesAndTheProgramKeepsThem()
        ' The test changes overwrite, the screenshot delay, the file player and one file type,
        ' then checks that each one was kept.
        WithForm(Sub(frm, dir)
                     Dim player As String = Path.Combine(dir, "player.exe")
                     ' An empty file is enough to give the player path an existing file.
                     File.WriteAllText(player, "")
                     OnDialog(Sub(f)
                                  Dim s As Settings = CType(f, Settings)
                                  ' The tick is flipped rather than set, so the test works
                                  ' whatever value it started with.
                                  s.chkOverWriteOn.Checked = Not s.chkOverWriteOn.Checked
                                  s.nUpDnDelay.Value = 7
                                  s.ChkPlayer.Checked = True
                                  s.txtPlayerPath.Text = player
                                  ' Unticked and ticked again, the box shows the chosen player again.
                                  s.ChkPlayer.Checked = False : s.ChkPlayer.Checked = True
                                  ' The file types dialog opens on top of Settings, hence count 1.
                                  ' Ticking item 1 is expected back as "Checked1:=True±" in
                                  ' DeleteFileTypes.
                                  OnDialog(Sub(types)
                                               CType(types, frmFiles).chkLstBx.SetItemChecked(1, True)
                                               CType(types, frmFiles).cmdOk.PerformClick()
                                           End Sub, 1)
                                  s.btnShowFileTypes.PerformClick()
                                  s.btnOk.PerformClick()
                              End Sub)
                     ' This is read before the dialog opens, which happens only on the menu click
                     ' below. It is the value before the change: for example, False before gives
                     ' True after.
                     Dim overwrite As Boolean = My.Settings.sOverWrite
                     frm.saveTempFilesTsmi.PerformClick()
                     Assert.Equal(Not overwrite, My.Settings.sOverWrite)
                     Assert.Equal(7, My.Settings.sScreenDelay)
                     Assert.Contains("Checked1:=True±", My.Settings.DeleteFileTypes)
                     ' Closing the main window writes its file player back to the settings.
                     frm.Close()
                     Assert.Equal(player, My.Settings.sFilePlayer)
                 End Sub, "sOverWrite", "sScreenDelay", "DeleteFileTypes", "sFilePlayer")
    End Sub

    ''' <summary>The temporary folder the Settings dialog saves: a chosen folder gets one ktmp1 below it.</summary>
    <Theory>
    <InlineData("work", "work/ktmp1")>
    <InlineData("work/ktmp1", "work/ktmp1")>
    <InlineData("", "")>
    Public Sub SettingsDialogChoosesTheTemporaryFolder(ByVal chosen As String, ByVal expected As String)
        ' The cases: a chosen work gets work/ktmp1; a chosen folder already ending in ktmp1 gets
        ' no second one; "" picks the system default, which is ktmp1 under the system temp folder.
        WithForm(Sub(frm, dir)
                     ' For "" Path.Combine gives dir itself, which already exists.
                     Directory.CreateDirectory(Path.Combine(dir, chosen))
                     OnDialog(Sub(f)
                                  Dim s As Settings = CType(f, Settings)
                                  If chosen = "" Then
                                      s.rbSystemDefaultTemp.Checked = True
                                  Else
                                      s.rbUserDefinedTemp.Checked = True
                                      s.txtTempPath.Text = Path.Combine(dir, chosen)
                                  End If
                                  s.btnOk.PerformClick()
                              End Sub)
                     frm.saveTempFilesTsmi.PerformClick()
                     ' GetFullPath normalises the system temp path so it compares with the
                     ' program's result.
                     Dim systemTemp As String = Path.GetFullPath(Path.Combine(Path.GetTempPath, "ktmp1"))
                     Assert.Equal(If(expected = "", systemTemp, Path.Combine(dir, expected)), Methods.GetTempDirectory(Methods.TempDirType.UserDefined))
                     ' The system-default flag is saved as True only for the "" case.
                     Assert.Equal(chosen = "", My.Settings.schkSystemTmp)
                 End Sub, "sDefaultTempPath", "schkSystemTmp")
    End Sub

    ''' <summary>Clear empties the temporary folder after a Yes; View hands it to the system's opener.</summary>
    <Fact>
    Public Sub SettingsClearsAndViewsTheTemporaryFolder()
        WithForm(Sub(frm, dir)
                     ' A temporary folder holding a leftover file, for Clear to empty.
                     Dim temp As String = Directory.CreateDirectory(Path.Combine(dir, "ktmp1")).FullName
                     File.WriteAllText(Path.Combine(temp, "left.tmp"), "x")
                     Dim viewed As String = Nothing
                     OnDialog(Sub(f)
                                  Dim s As Settings = CType(f, Settings)
                                  s.rbUserDefinedTemp.Checked = True
                                  s.txtTempPath.Text = temp
                                  ' The confirmation box opens over Settings (count 1), and its
                                  ' Yes button is found by text. Single throws if there is not
                                  ' exactly one.
                                  OnDialog(Sub(box) box.Controls.OfType(Of Button).Single(Function(b) b.Text = "Yes").PerformClick(), 1)
                                  s.btnClear.PerformClick()
                                  ' A box closed without an answer clears nothing, also after an earlier Yes.
                                  File.WriteAllText(Path.Combine(temp, "kept.tmp"), "x")
                                  OnDialog(Sub(box) box.Close(), 1)
                                  ' The second Clear is answered by closing its box.
                                  s.btnClear.PerformClick()
                                  ' View's message is read from its box.
                                  OnDialog(Sub(box) viewed = TextOf(box), 1)
                                  s.btnViewTemp.PerformClick()
                              End Sub)
                     frm.saveTempFilesTsmi.PerformClick()
                     ' Only kept.tmp is left: the first Clear removed left.tmp, and the second
                     ' Clear, closed without an answer, removed nothing.
                     Assert.Equal({Path.Combine(temp, "kept.tmp")}, Directory.GetFileSystemEntries(temp))
                     ' Mono's opener starts programs only; ProcessStarter shows its refusal (see README).
                     Assert.Contains("Cannot find the specified file", viewed)
                 End Sub, "sDefaultTempPath", "schkSystemTmp")
    End Sub

    ''' <summary>A setting the session never assigned is saved with its value, not empty, and read back so.</summary>
    <Fact>
    Public Sub SettingsAreSavedWithTheValuesTheProgramSaw()
        ' An in-memory provider instead of the settings file, so the test reads exactly what a
        ' save writes.
        Dim store As New MemorySettings
        store.Initialize("memory", New Specialized.NameValueCollection)
        Dim session As New My.MySettings
        ' The provider is added to the collection and also set on each property, because each
        ' property keeps its own provider.
        session.Providers.Add(store)
        For Each p As SettingsProperty In session.Properties : p.Provider = store : Next
        ' Only sOverWrite is assigned in this session.
        session.sOverWrite = True
        session.Save()
        Assert.Equal("True", store.Saved("sOverWrite"))
        ' sDefaultPreset was never assigned, yet it is saved with its default value.
        Assert.Equal("DVD NTSC Wide (16:9)", store.Saved("sDefaultPreset"))
        ' A second settings object over the same store, as the next start of the program would
        ' read it.
        Dim nextStart As New My.MySettings
        nextStart.Providers.Add(store)
        For Each p As SettingsProperty In nextStart.Properties : p.Provider = store : Next
        Assert.True(nextStart.sOverWrite)
        ' TabSettings1 was never saved either, and it is read back with its default text.
        Assert.Contains("txtPlayLocX:=Center±", nextStart.TabSettings1)
    End Sub

    ''' <summary>Keeps what a save writes, as the settings file does.</summary>
    Private Class MemorySettings
        Inherits SettingsProvider
        ''' <summary>
        ''' Setting name mapped to the serialized value the last save wrote. A later save of the
        ''' same name replaces it.
        ''' </summary>
        Public Saved As New Dictionary(Of String, Object)
        ''' <summary>
        ''' ApplicationName must be overridden, as SettingsProvider declares it abstract.
        ''' </summary>
        Public Overrides Property ApplicationName As String = "Tests"
        Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyCollection) As SettingsPropertyValueCollection
            Dim values As New SettingsPropertyValueCollection
            For Each p As SettingsProperty In collection
                Dim v As New SettingsPropertyValue(p)
                ' A property with nothing saved gets no serialized value, so it is left to the
                ' property's default.
                If Saved.ContainsKey(p.Name) Then v.SerializedValue = Saved(p.Name)
                values.Add(v)
            Next
            Return values
        End Function
        Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyValueCollection)
            ' Every value handed over is kept by name, in its serialized form.
            For Each v As SettingsPropertyValue In collection : Saved(v.Name) = v.SerializedValue : Next
        End Sub
    End Class

    ' ---- Delete Temporary Files ----

    <Fact>
    Public Sub DeleteTemporaryFilesEmptiesTheTemporaryFolder()
        WithForm(Sub(frm, dir)
                     ' The folder holds a file and a subfolder with a file of its own, so emptying
                     ' must take both levels.
                     Dim temp As String = Path.Combine(dir, "ktmp1")
                     Directory.CreateDirectory(Path.Combine(temp, "part"))
                     File.WriteAllText(Path.Combine(temp, "clip.avs"), "x")
                     File.WriteAllText(Path.Combine(temp, "part", "clip.log"), "x")
                     ' The temporary folder is set directly in the setting. WithForm gives back
                     ' the old value afterwards.
                     My.Settings.sDefaultTempPath = temp
                     Dim asked As String = ""
                     OnDialog(Sub(f)
                                  asked = TextOf(f)
                                  ' The question's text is kept before Yes closes it. The check
                                  ' below shows that the box names the folder.
                                  f.DialogResult = DialogResult.Yes
                              End Sub)
                     frm.tsmiDelete.PerformClick()
                     Assert.Contains(temp, asked)
                     ' No files and no subfolder are left.
                     Assert.Empty(Directory.GetFileSystemEntries(temp))
                 End Sub, "sDefaultTempPath")
    End Sub

    ' ---- Edit Comskip.ini ----

    ''' <summary>The engines' Comskip.ini is handed to the system to open; an executable one shows which file was started.</summary>
    <Fact>
    Public Sub EditComskipIniOpensTheEnginesFile()
        WithForm(Sub(frm, dir)
                     ' Whatever Comskip.ini is there now is kept, so Finally can put it back.
                     Dim ini As String = Methods.EnginesDir("Comskip.ini")
                     Dim kept As String = If(File.Exists(ini), File.ReadAllText(ini), Nothing)
                     Try
                         Directory.CreateDirectory(Methods.EnginesDir())
                         ' The file becomes a shell script that writes its own path ($0) into
                         ' opened.txt. opened.txt is a relative path, so it lands in the working
                         ' folder, where the test expects it under dir.
                         File.WriteAllText(ini, "#!/bin/sh" & vbLf & "echo ""$0"" > opened.txt" & vbLf)
                         ' Made executable, so that the system's opener starts it as a program.
                         Process.Start("chmod", "+x """ & ini & """").WaitForExit()
                         frm.tsmiEditCoomskip.PerformClick()
                         ' The test waits for content, not just for the file, because the file
                         ' exists before echo has written to it.
                         WaitFor(Function() File.Exists(Path.Combine(dir, "opened.txt")) AndAlso File.ReadAllText(Path.Combine(dir, "opened.txt")) <> "")
                         ' Trim drops the newline that echo adds.
                         Assert.Equal(ini, File.ReadAllText(Path.Combine(dir, "opened.txt")).Trim)
                     Finally
                         File.Delete(ini)
                         ' The earlier file is restored, or the script is simply deleted if there
                         ' was none.
                         If kept IsNot Nothing Then File.WriteAllText(ini, kept)
                     End Try
                 End Sub)
    End Sub

    ' ---- DVD Author Wizard ----

    ''' <summary>Each tab shows its screen's background: NTSC 720x480 and PAL 720x576, at a quarter size.</summary>
    <Theory>
    <InlineData(0, 120)>
    <InlineData(1, 120)>
    <InlineData(2, 144)>
    <InlineData(3, 144)>
    Public Sub DvdWizardDrawsEachScreen(ByVal tab As Integer, ByVal height As Integer)
        ' Tabs 0 and 1 are NTSC and tabs 2 and 3 are PAL. A quarter of 720x480 is 180x120, and a
        ' quarter of 720x576 is 180x144.
        WithForm(Sub(frm, dir)
                     Dim shown As Size
                     OnDialog(Sub(f)
                                  Dim w As frmDvdAuthor = CType(f, frmDvdAuthor)
                                  w.tcBgSetup.SelectedIndex = tab
                                  ' DoEvents lets the tab change draw the new preview before its
                                  ' size is read.
                                  Application.DoEvents()
                                  shown = w.pbImagePreview.Image.Size
                                  w.btnCancel.PerformClick()
                              End Sub)
                     frm.GUIForDvdauthorToolStripMenuItem.PerformClick()
                     Assert.Equal(New Size(180, height), shown)
                 End Sub)
    End Sub

    <Fact>
    Public Sub DvdWizardSavesTheMovedLabelAndTheCustomText()
        WithForm(Sub(frm, dir)
                     OnDialog(Sub(f)
                                  Dim w As frmDvdAuthor = CType(f, frmDvdAuthor)
                                  ' "Play Movie" sits in the middle of the preview.
                                  Dim middle As New MouseEventArgs(MouseButtons.Left, 1, w.pbImagePreview.Image.Width \ 2, w.pbImagePreview.Image.Height \ 2, 0)
                                  ' OnMouseDown is protected, so it is invoked by reflection, as a
                                  ' click on the picture would raise it.
                                  GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w.pbImagePreview, {middle})
                                  ' Right is kept as txtPlayLocX:=Right in the first tab's
                                  ' settings.
                                  w.rbRight.Checked = True
                                  ' Typed a key at a time, with a space in it.
                                  For Each typed As String In {"M", "My", "My ", "My D", "My Disc"}
                                      ' Each step sets the whole text, as each key press would
                                      ' leave it.
                                      w.txtCustomInfo.Text = typed
                                  Next
                                  w.btnOK.PerformClick()
                              End Sub)
                     frm.GUIForDvdauthorToolStripMenuItem.PerformClick()
                     Assert.Contains("txtPlayLocX:=Right±", My.Settings.TabSettings0)
                     Assert.Contains("txtExtraInfoText:=My Disc±", My.Settings.TabSettings0)
                     ' The second tab keeps Center, so the change went only to the tab that was
                     ' shown.
                     Assert.Contains("txtPlayLocX:=Center±", My.Settings.TabSettings1)
                 End Sub, "TabSettings0", "TabSettings1", "TabSettings2", "TabSettings3")
    End Sub

    ' ---- View Config ----

    <Fact>
    Public Sub ViewConfigListsTheEngineFiles()
        WithForm(Sub(frm, dir)
                     ' The program names the folder "Engines\", one folder name under Mono.
                     Directory.CreateDirectory(Path.Combine(dir, "Engines\"))
                     ' The files are empty: they only have to exist, and they carry no file
                     ' version.
                     File.WriteAllText(Path.Combine(dir, "Engines\", "ffmpeg.exe"), "")
                     File.WriteAllText(Path.Combine(dir, "Engines\", "Comskip.ini"), "")
                     ' A library with a file version: the program's own assembly.
                     File.Copy(GetType(MainFrm).Assembly.Location, Path.Combine(dir, "Engines\", "pthreadGC2.dll"))
                     Dim shown As String = ""
                     OnDialog(Sub(f) shown = TextOf(f))
                     frm.FilesToolStripMenuItem.PerformClick()
                     Assert.Contains(" - Main files", shown)
                     ' Each line holds name, present flag, a column of any non-tab text, and the
                     ' version. A file without a version shows v0.0.0.0.
                     Assert.Matches("ffmpeg.exe\tTrue\t[^\t]+\tv0.0.0.0", shown)
                     Assert.Matches("Comskip.ini\tTrue\t[^\t]+\tv0.0.0.0", shown)
                     Assert.Matches("pthreadGC2.dll\tTrue\t[^\t]+\tv1.0.0.0", shown)
                     ' comskip.exe was not made, so it is listed as missing.
                     Assert.Matches("comskip.exe\tFalse\t[^\t]+\tv0.0.0.0", shown)
                 End Sub)
    End Sub

    ' ---- Theme and form colours ----

    <Fact>
    Public Sub ThemeRecoloursTheWindowAndIsRemembered()
        WithForm(Sub(frm, dir)
                     ' The theme list is found by name among the Theme menu's drop-down items.
                     Dim themes As ToolStripComboBox = CType(frm.ts_miTheme.DropDownItems("tsmi_ThemesComboBox"), ToolStripComboBox)
                     themes.SelectedItem = "Desert"
                     ' Colours are compared as ARGB values, because Color equality also compares
                     ' names, and a named colour never equals the same value made from numbers.
                     Assert.Equal(Color.BurlyWood.ToArgb, frm.BackColor.ToArgb)
                     Assert.Equal("Desert", My.Settings.sActiveTheme)
                 End Sub, "sActiveTheme", "sBackColor", "sForeColor")
    End Sub

    <Fact>
    Public Sub FormColoursRecolourTheOpenWindows()
        WithForm(Sub(frm, dir)
                     OnDialog(Sub(f)
                                  Dim p As frmFormPainter = CType(f, frmFormPainter)
                                  ' Both colours are chosen through Commit, as a user would pick
                                  ' them.
                                  Commit(p.bgColor, "Silver")
                                  Commit(p.fgColor, "Navy")
                                  ' Save applies the colours and Close ends the dialog, so the
                                  ' menu click returns.
                                  p.cmdSave.PerformClick()
                                  p.cmdClose.PerformClick()
                              End Sub)
                     frm.tsmi_Define.PerformClick()
                     Assert.Equal({Color.Silver.ToArgb, Color.Navy.ToArgb}, {frm.BackColor.ToArgb, frm.ForeColor.ToArgb})
                     ' The main window's colours are bound to the settings, so they are kept.
                     Assert.Equal(Color.Silver.ToArgb, My.Settings.sBackColor.ToArgb)
                 End Sub, "sBackColor", "sForeColor")
    End Sub

    ' ---- Users in the encrypted data store ----

    <Fact>
    Public Sub AddNewUserStoresUsersThatSurviveARestart()
        WithForm(Sub(frm, dir)
                     Dim answers As New List(Of String)
                     OnDialog(Sub(f)
                                  Dim m As UserManager = CType(f, UserManager)
                                  ' Three additions: two new users, then the first name again with
                                  ' another password.
                                  For Each u As String() In {New String() {"i10-alice", "pw-1"}, New String() {"i10-bob", "pw 2"}, New String() {"i10-alice", "other"}}
                                      m.txtUsername.Text = u(0)
                                      m.txtPassword.Text = u(1)
                                      ' Each Add's message box opens over the user dialog (count
                                      ' 1) and its text is kept. answers(0) belongs to the first
                                      ' Add.
                                      OnDialog(Sub(msg) answers.Add(TextOf(msg)), 1)
                                      m.btnAdd.PerformClick()
                                  Next
                              End Sub)
                     Try
                         frm.tsmiAddNewUser.PerformClick()
                         Assert.Contains("'i10-bob' was added", answers(1))
                         Assert.Contains("'i10-alice' already exists", answers(2))
                         ' After the reload, only what reached the file counts.
                         StoreOnDisk.Reload()
                         Assert.Equal(1, KissData.GetAllUsers.Count(Function(u) u.Username = "i10-alice"))
                         ' The repeated name kept its first password, "pw-1", and the password
                         ' with a space came back intact.
                         Assert.Equal({"pw-1", "pw 2"}, {KissData.GetUser("i10-alice").Password, KissData.GetUser("i10-bob").Password})
                         ' The file holds no user name in plain text.
                         Assert.DoesNotContain("i10-bob", File.ReadAllText(Methods.CurDir("pData.dto")))
                     Finally
                         For Each u As String In {"i10-alice", "i10-bob"}
                             ' Users are removed only if present, so the test users do not stay in
                             ' the store for later runs.
                             If KissData.GetAllUsers.Any(Function(x) x.Username = u) Then KissData.DeleteUser(u)
                         Next
                     End Try
                 End Sub)
    End Sub

    ''' <summary>First test of the encrypted data store: a setting is written encrypted and read back after a restart.</summary>
    <Fact>
    Public Sub DataStoreKeepsASettingEncryptedAcrossARestart()
        RunInFolder(Sub(dir)
                        Try
                            ' Assigning Value is enough to write the store: the check below reads
                            ' the file straight afterwards.
                            KissData.AddSetting(KissData.eSetting.YouTubeKey).Value = "key-123"
                            Dim onDisk As String = File.ReadAllText(Methods.CurDir("pData.dto"))
                            Assert.DoesNotContain("key-123", onDisk)
                            ' Decrypting the whole file gives the XML, with the value in a Value
                            ' element.
                            Assert.Contains("<Value>key-123</Value>", Secure.DeCryptStr(onDisk))
                            StoreOnDisk.Reload()
                            Assert.Equal("key-123", KissData.GetSetting(KissData.eSetting.YouTubeKey).Value)
                        Finally
                            KissData.DeleteSetting(KissData.eSetting.YouTubeKey)
                        End Try
                    End Sub)
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("pw")>
    <InlineData("exactly16chars!!")>
    <InlineData("<AppData><Settings /><Users><User name=""a"" /></Users></AppData>")>
    Public Sub EncryptionRoundTrips(ByVal text As String)
        ' Cases of length 0, 2 and 16, and an XML text with quotes and angle brackets.
        Dim sealed As String = Secure.EnCryptStr(text)
        ' The sealed form must differ from its input in each case.
        Assert.NotEqual(text, sealed)
        Assert.Equal(text, Secure.DeCryptStr(sealed))
    End Sub

    ' ---- Screenshot ----

    <Fact>
    Public Sub ScreenshotWritesAJpegOfTheWindow()
        ' windir is saved so that Finally can restore it for the rest of the run.
        Dim oldWindir As String = Environment.GetEnvironmentVariable("windir")
        Try
            ' The explorer stand-in in stubs/ shows the file (Browse to directory).
            Environment.SetEnvironmentVariable("windir", Path.Combine(RepoFolder(), "stubs"))
            WithForm(Sub(frm, dir)
                         ' The shot goes into the test folder. The delay is 1 s, there is no
                         ' sound, and the shot is shown in the file browser when it is done.
                         My.Settings.sScreenShotsPath = dir
                         My.Settings.sScreenDelay = 1
                         My.Settings.sScreenPlaySound = False
                         My.Settings.sScreenShotShowWhenDone = True
                         frm.tsBtnSnapShot.PerformClick()
                         ' The menu item is disabled while the shot is pending, and WaitFor waits
                         ' until it is enabled again.
                         Assert.False(frm.ScreenShotToolStripMenuItem.Enabled)
                         WaitFor(Function() frm.ScreenShotToolStripMenuItem.Enabled)
                         Dim shot As String = Path.Combine(dir, "shot.jpg")
                         Assert.Equal(SnapShot.LastSavedFilename, shot)
                         Using img As Image = Image.FromFile(shot)
                             Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
                             ' The image is 80 % of the window, rounded down by integer division.
                             ' For example, 1000x700 gives 800x560.
                             Assert.Equal(New Size(frm.Width * 80 \ 100, frm.Height * 80 \ 100), img.Size)
                         End Using
                         WaitFor(Function() File.Exists(Path.Combine(dir, "explorer.log")))
                         ' The file browser was asked to select the shot, with "/select," followed
                         ' by its full path.
                         Assert.Equal("/select," & shot, File.ReadAllText(Path.Combine(dir, "explorer.log")).Trim)
                     End Sub, "sScreenShotsPath", "sScreenDelay", "sScreenPlaySound", "sScreenShotShowWhenDone")
        Finally
            ' Restored after WithForm, outside it, so later tests start the real file browser
            ' again.
            Environment.SetEnvironmentVariable("windir", oldWindir)
        End Try
    End Sub

    ' ---- About ----

    <Fact>
    Public Sub AboutShowsTheProgramNameAndVersion()
        WithForm(Sub(frm, dir)
                     Dim shown As String() = Nothing
                     OnDialog(Sub(f)
                                  Dim a As AboutBox = CType(f, AboutBox)
                                  ' Read before OK closes the box: the caption, the product name
                                  ' and the version label.
                                  shown = {a.Text, a.lblProductName.Text, a.lblVersion.Text}
                                  a.btnOK.PerformClick()
                              End Sub)
                     frm.tsMnuAbout.PerformClick()
                     Dim asm As AssemblyName = GetType(MainFrm).Assembly.GetName
                     ' The version label is "Version " followed by the program assembly's full
                     ' four-part version.
                     Assert.Equal({"About Encode_It", "Encode_It", "Version " & asm.Version.ToString}, shown)
                 End Sub)
    End Sub
End Class
