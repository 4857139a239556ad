Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Xml.Linq
Imports StandIns

''' <summary>
''' Remote sources and services, against servers on this machine that each test starts and stops:
''' the HTTP stand-in of stubs/Services (media files, published update data, upload service) and
''' Debian's pyftpdlib as the feedback FTP server (its host name is mapped to this machine in
''' /etc/hosts, see the README).
''' </summary>
Public Class RemoteTests

#Region "Local servers, input and dialogs"
    ' The engine stand-ins beside the program and in the working folder, then the clips.
    Private Shared Sub PrepareFolder(ByVal dir As String, ByVal ParamArray clips() As String)
        RunJobsTests.Engines(dir)
        For Each clip As String In clips
            ' Each clip is a 2-second 320x240 test pattern at 25 frames per second with a sine
            ' tone, made by ffmpeg's lavfi sources; -shortest ends at the shorter input, the
            ' name's extension picks the container, and WaitForExit leaves a complete file.
            Process.Start("ffmpeg", "-loglevel error -y -f lavfi -i testsrc=duration=2:size=320x240:rate=25 -f lavfi -i sine=duration=2 -shortest " & Path.Combine(dir, clip)).WaitForExit()
        Next
    End Sub

    ''' <summary>The HTTP stand-in on a free port, serving the files of folder at base.</summary>
    Private Shared Function StartServer(ByVal folder As String, ByRef base As String) As ServiceStandIn
        ' Port 0 makes the system pick a free port; the probe is stopped so the server can bind
        ' that port itself.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        ' base ends with "/", so file names are appended directly, e.g. base & "clip.mpg".
        base = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        ' Uploads are kept in an uploads folder inside the served folder.
        Dim server As New ServiceStandIn(folder, Path.Combine(folder, "uploads"), base)
        server.Start()
        Return server
    End Function

    ''' <summary>pyftpdlib on port 21 with the account the feedback code names; root is its top folder.</summary>
    Private Shared Function StartFtpServer(ByVal root As String) As Process
        ' Fails early unless the feedback host name resolves to this machine.
        Assert.Contains(IPAddress.Loopback, Dns.GetHostAddresses("ftp.example"))
        ' -w allows writes, -d sets root as the top folder, and -u and -P set the account; output
        ' is redirected and read asynchronously so full pipes cannot stall the server.
        Dim info As New ProcessStartInfo("/usr/bin/python3", String.Format("-m pyftpdlib -i 127.0.0.1 -p 21 -w -d ""{0}"" -u ""<FTP_USER>"" -P ""<FTP_PASSWORD>""", root)) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        Dim ftp As Process = Process.Start(info)
        ftp.BeginErrorReadLine()
        ftp.BeginOutputReadLine()
        ' Waits up to 20 seconds for a TCP connection to port 21 to succeed, and fails at once if
        ' the process has ended, as when the port cannot be bound.
        WaitUntil(Function()
                      Assert.False(ftp.HasExited, "The FTP server did not start (is port 21 free?)")
                      Try
                          Using c As New TcpClient("127.0.0.1", 21)
                              Return True
                          End Using
                      Catch ex As SocketException
                          Return False
                      End Try
                  End Function, 20)
        Return ftp
    End Function

    ''' <summary>Pumps messages until done is true.</summary>
    Private Shared Sub WaitUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 90)
        ' done is tested before each pause; the assertion fails the test once the limit passes, 90
        ' seconds unless given.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do Until done()
            Assert.True(sw.Elapsed.TotalSeconds < seconds, "timed out")
            ' Handles UI messages between checks, so UI timers such as DialogDriver's keep
            ' ticking.
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' While it lives, message boxes are closed (their captions kept in Captions), and each other
    ''' open dialog is handed to act on every tick of a UI timer.
    ''' </summary>
    Private Class DialogDriver
        Implements IDisposable
        Public ReadOnly Captions As New List(Of String)
        ''' <summary>
        ''' A UI timer every 200 ms; its ticks also run inside a modal dialog's message loop.
        ''' </summary>
        Private ReadOnly timer As New Windows.Forms.Timer With {.Interval = 200}

        Public Sub New(ByVal act As Action(Of Form))
            AddHandler timer.Tick, Sub()
                                       ' ToArray copies the open forms, because closing one
                                       ' changes Application.OpenForms.
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                           ' Message boxes are told apart by their type's full
                                           ' name; every other form but MainFrm goes to act on
                                           ' each tick while it stays open, so act has to cope
                                           ' with meeting the same form again.
                                           If f.GetType.FullName.StartsWith("System.Windows.Forms.MessageBox") Then
                                               Captions.Add(f.Text)
                                               f.Close()
                                           ElseIf Not TypeOf f Is MainFrm Then
                                               act(f)
                                           End If
                                       Next
                                   End Sub
            timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposing the timer stops the ticks, so act is not called after the Using block.
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Depth-first: a control is tested before its children, and the first visible one of type T is
    ''' returned; a hidden match is still searched inside, and Nothing comes back when nothing
    ''' matches.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal parent As Control) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso c.Visible Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ' Runs the encode list with Start, closes the summary, and returns the grid.
    Private Shared Function RunList(ByVal frm As MainFrm, ByVal dir As String) As DataGridView
        Directory.CreateDirectory(Path.Combine(dir, "out"))
        ' The output folder is created first and then typed into the output box.
        frm.cmbOutputPath.Text = Path.Combine(dir, "out")
        ' Every modal form shown while the list runs is closed, the summary at the end included.
        Using New DialogDriver(Sub(f) If f.Modal Then f.Close())
            frm.tsBtnGo.PerformClick()
            ' Start disables tsBtnGo while jobs run; the list counts as done when the button is
            ' enabled again and no modal form is open, within 180 seconds.
            WaitUntil(Function() frm.tsBtnGo.Enabled AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal), 180)
        End Using
        ' The console listens to every process started; one left open would block the next test's.
        For Each f As Form In frm.OwnedForms.OfType(Of ProcessConsole).ToArray
            f.Close()
        Next
        ' The first visible grid, which is the active project's.
        Return Find(Of DataGridView)(frm)
    End Function
#End Region

    ' Values of Methods.LinkType (a Friend enum): 0 A_YouTube, 2 C_RemoteFile, 3 E_Unknown. A remote
    ' file needs a dotted host and a source file type.
    <Theory>
    <InlineData("http://www.youtube.com/watch?v=aR4NVfkcBk4", 0)>
    <InlineData("http://media.example.org/shows/clip.mpg", 2)>
    <InlineData("ftp://ftp.example.org/pub/movie.avi", 2)>
    <InlineData("http://127.0.0.1:8081/clip.vob", 2)>
    <InlineData("http://media.example.org/shows/readme.txt", 3)>
    <InlineData("http://localhost:8081/clip.mpg", 3)>
    <InlineData("not a link", 3)>
    Public Sub LinkTypeIsTakenFromTheAddress(ByVal link As String, ByVal expected As Byte)
        ' The Byte is cast to the enum; "readme.txt" has no source file type and so is Unknown,
        ' and "localhost" has no dot, so that link is Unknown too.
        Assert.Equal(CType(expected, Methods.LinkType), Methods.WhereIsThisFile(link))
    End Sub

    ''' <summary>
    ''' Rates are in units of 1024 bytes: 512000 of 1024000 bytes in 2 s is 50 percent at 250, with
    ''' 512000 bytes left at 256000 per second giving 2 s. An unknown total (-1) gives 0 percent,
    ''' and about 0.98 is expected as 1.0. Nothing received in 0 s gives zeros.
    ''' </summary>
    <Theory>
    <InlineData(512000, 1024000, 2.0, 50, 250.0, 2.0)>
    <InlineData(1024000, 1024000, 4.0, 100, 250.0, 0.0)>
    <InlineData(1000, -1, 1.0, 0, 1.0, 0.0)>
    <InlineData(0, 1024000, 0.0, 0, 0.0, 0.0)>
    Public Sub DownloadProgressFigures(ByVal received As Long, ByVal total As Long, ByVal seconds As Double, ByVal percent As Integer, ByVal rate As Double, ByVal secsLeft As Double)
        Dim e As New FileDownloader.DownloadEventsArgs(received, total, seconds)
        Assert.Equal(percent, e.PercentDone)
        Assert.Equal(rate, e.TransRate)
        Assert.Equal(secsLeft, e.SecsRemaining)
    End Sub

    <Fact>
    Public Sub NewRemoteSourceVerifiesLinksAndAddsThemAsRows()
        RunInFolder(Sub(dir)
                        PrepareFolder(dir, "clip.mpg", "clip2.mpg")
                        File.WriteAllText(Path.Combine(dir, "notes.txt"), "not a video")
                        Dim base As String = Nothing
                        Using server As ServiceStandIn = StartServer(dir, base), frm As MainFrm = My.MyProject.Forms.MainFrm
                            frm.Show()
                            ' A YouTube link is refused by the video-download check before any request.
                            Dim links() As String = {base & "clip.mpg", base & "notes.txt", "http://www.youtube.com/watch?v=aR4NVfkcBk4", base & "clip2.mpg"}
                            ' stage makes the driver's repeated calls act once each: 0 fills the
                            ' list and starts Verify, 1 waits until Verify is enabled again and
                            ' the wait control hidden, then adds to the grid and closes, 2 does
                            ' nothing.
                            Dim stage As Integer = 0
                            Using New DialogDriver(Sub(f)
                                                       Dim u As UrlList = CType(f, UrlList)
                                                       If stage = 0 Then
                                                           stage = 1
                                                           For Each link As String In links
                                                               u.txtAddBox.Text = link
                                                               u.btnAdd2List.PerformClick()
                                                           Next
                                                           u.btnVerify.PerformClick()
                                                       ElseIf stage = 1 AndAlso u.btnVerify.Enabled AndAlso Not u.WaitCtrl1.Visible Then
                                                           stage = 2
                                                           u.btnAdd2Grid.PerformClick()
                                                           u.btnClose.PerformClick()
                                                       End If
                                                   End Sub)
                                ' The click returns only after the URL dialog closes, so the grid
                                ' below is read after stage 2.
                                frm.tsBtnDownloadURI.PerformClick()
                            End Using
                            Dim grid As DataGridView = Find(Of DataGridView)(frm)
                            ' Only the two clips became rows; the text file and the video link
                            ' were left out.
                            Assert.Equal({links(0), links(3)}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("FullPath").Value.ToString).ToArray)
                            ' Filename is the file's name without its extension.
                            Assert.Equal({"clip", "clip2"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Filename").Value.ToString).ToArray)
                            ' The rows take the tabs' settings, as rows added with Add do.
                            Assert.Equal(frm.cmbGOP_Size.Text, grid.Rows(1).Cells("GOP").Value.ToString)
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub RefreshLooksUpALinkTypedIntoTheSourceBox()
        RunInFolder(Sub(dir)
                        PrepareFolder(dir, "clip.mpg")
                        Dim base As String = Nothing
                        Using server As ServiceStandIn = StartServer(dir, base), frm As MainFrm = My.MyProject.Forms.MainFrm
                            frm.Show()
                            ' A link typed into the source box is looked up by Refresh instead of
                            ' a folder.
                            frm.CmbSrcPath.Text = base & "clip.mpg"
                            frm.btnRefresh.PerformClick()
                            Dim list As ListView = Find(Of ListView)(frm)
                            ' Refresh stays disabled while the lookup runs.
                            WaitUntil(Function() frm.btnRefresh.Enabled)
                            Dim item As ListViewItem = list.Items.Cast(Of ListViewItem).Single
                            ' The expected size is formatted from the length of the served local
                            ' file.
                            Dim size As String = Methods.fmtByteToKiloBytes(New FileInfo(Path.Combine(dir, "clip.mpg")).Length)
                            ' Subitems: the file name, the full link, an empty one, then the size.
                            Assert.Equal({"clip.mpg", base & "clip.mpg", "", size}, item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray)
                            ' Picking the listed item shows its size and gives the Source box back.
                            item.Selected = True
                            WaitUntil(Function() frm.CmbSrcPath.Enabled, 10)
                            Assert.Equal(size, frm.lblVideoLength.Text)
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub StartDownloadsALinkRowThenEncodesItAndRefusesABadLink()
        RunInFolder(Sub(dir)
                        PrepareFolder(dir, "clip.mpg")
                        ' The download makes the program's temp folder itself.
                        Dim temp As String = Methods.GetTempDirectory(Methods.TempDirType.UserDefined)
                        ' The folder is deleted so the download has to create it.
                        If Directory.Exists(temp) Then Directory.Delete(temp, True)
                        Dim base As String = Nothing
                        Using server As ServiceStandIn = StartServer(dir, base), frm As MainFrm = My.MyProject.Forms.MainFrm
                            frm.Show()
                            frm.ItemsAdder("clip.mpg", base & "clip.mpg")
                            ' gone.mpg exists while its row is added and is deleted before Start,
                            ' so its download gets a 404.
                            File.Copy(Path.Combine(dir, "clip.mpg"), Path.Combine(dir, "gone.mpg"))
                            frm.ItemsAdder("gone.mpg", base & "gone.mpg")
                            File.Delete(Path.Combine(dir, "gone.mpg"))
                            Dim grid As DataGridView = RunList(frm, dir)
                            ' The first row is downloaded, then encoded; its output clip_New.mpg
                            ' is looked for in any folder under out.
                            Assert.Matches("^Re-encode/Demux Done!", grid.Rows(0).Cells("Comments").Value.ToString)
                            Assert.Contains("404", grid.Rows(1).Cells("Comments").Value.ToString)
                            Assert.True(Directory.GetFiles(Path.Combine(dir, "out"), "clip_New.mpg", SearchOption.AllDirectories).Any)
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub StartUploadsAKdpRowForAnAuthorisedUser()
        RunInFolder(Sub(dir)
                        PrepareFolder(dir, "clip.mpg")
                        Dim base As String = Nothing
                        ' The upload service setting and a new user are set up here and removed in
                        ' the Finally, even when an assertion fails.
                        Dim oldService As String = My.Settings.sUploadService
                        Dim user As Data.KissData.AppUsers.User = Data.KissData.AddUser("uploader")
                        Try
                            user.Password = "secret"
                            Using server As ServiceStandIn = StartServer(dir, base), frm As MainFrm = My.MyProject.Forms.MainFrm
                                My.Settings.sUploadService = base
                                frm.Show()
                                ' A raw-upload row whose options carry the upload keys, as a .kdp holds it.
                                frm.ItemsAdder("clip.mpg", Path.Combine(dir, "clip.mpg"))
                                Dim kdp As String = Path.Combine(dir, "upload.kdp")
                                Dim saver As New JobHandler(kdp, Find(Of DataGridView)(frm))
                                saver.WriteGridToFileOrMemory()
                                Dim text As String = File.ReadAllText(kdp)
                                ' Whatever number JobType has is replaced by that of
                                ' M_YouTubeRaw_Up.
                                text = System.Text.RegularExpressions.Regex.Replace(text, "<JobType=\d+>", "<JobType=" & CInt(Methods.frameJobType.M_YouTubeRaw_Up) & ">")
                                ' The upload keys are put at the start of the Options field, ahead
                                ' of the row's other options.
                                text = text.Replace("<Options=", "<Options=uTubeTitle:=Test clip~±ÇuTubeDescription:=Made by a test~±ÇuTubeCategory:=Music~±ÇuTubeKeywords:=test clip~±ÇuTubeUsername:=uploader~±Ç")
                                File.WriteAllText(kdp, text)
                                ' Opening the file adds it as the active project, so RunList runs
                                ' this upload row.
                                Dim project As New KissProject(kdp)

                                Dim grid As DataGridView = RunList(frm, dir)
                                Assert.StartsWith("Re-encode Done!", grid.Rows(0).Cells("Comments").Value.ToString)
                                ' After the upload DirLst holds exactly one link under base
                                ' starting with "watch?v=".
                                Dim video As String = MyConst.DirLst.Single(Function(s) s.StartsWith(base & "watch?v="))
                                ' Fetches the record the server keeps for that link; its byte
                                ' count must equal the size of clip.mpg itself.
                                Dim record As String = New WebClient().DownloadString(video)
                                Assert.Contains("user=uploader", record)
                                Assert.Contains("title=Test clip", record)
                                Assert.Contains("category=Music", record)
                                Assert.Contains("bytes=" & New FileInfo(Path.Combine(dir, "clip.mpg")).Length, record)
                            End Using
                        Finally
                            My.Settings.sUploadService = oldService
                            Data.KissData.DeleteUser("uploader")
                        End Try
                    End Sub)
    End Sub

    <Theory>
    <InlineData(0, True, "This version is up to date.")>
    <InlineData(1, True, "A newer version is available.")>
    <InlineData(1, False, "The published data is not for this product.")>
    Public Sub CheckForUpdateComparesThePublishedData(ByVal majorAhead As Integer, ByVal sameProduct As Boolean, ByVal expected As String)
        RunInFolder(Sub(dir)
                        Dim v As Version = AppInfo.version
                        ' The published data has the product GUID, the program's own or a random
                        ' one, and a version whose major number is ahead by majorAhead.
                        Dim published As New XElement("Data",
                            New XElement("Item", New XAttribute("id", "ProductGUID"), If(sameProduct, AppInfo.GUID, Guid.NewGuid.ToString)),
                            New XElement("Item", New XAttribute("id", "ProductVersion"), New Version(v.Major + majorAhead, v.Minor, v.Build, v.Revision).ToString))
                        published.Save(Path.Combine(dir, "update.xml"))
                        Dim base As String = Nothing
                        Dim oldUrl As String = My.Settings.sUpdateUrl
                        Try
                            Using server As ServiceStandIn = StartServer(dir, base), frm As MainFrm = My.MyProject.Forms.MainFrm
                                My.Settings.sUpdateUrl = base & "update.xml"
                                frm.Show()
                                Dim status As String = Nothing
                                ' The first tick with the update window open reads its status and
                                ' closes it.
                                Using New DialogDriver(Sub(f)
                                                           status = CType(f, UpdateGui).lblStatus.Text
                                                           f.Close()
                                                       End Sub)
                                    frm.tsmiCheckUpdate.PerformClick()
                                End Using
                                Assert.Equal(expected, status)
                            End Using
                        Finally
                            My.Settings.sUpdateUrl = oldUrl
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CheckForUpdateWithoutPublishedDataShowsANetworkError()
        RunInFolder(Sub(dir)
                        Dim base As String = Nothing
                        Dim oldUrl As String = My.Settings.sUpdateUrl
                        Try
                            Using server As ServiceStandIn = StartServer(dir, base), frm As MainFrm = My.MyProject.Forms.MainFrm
                                My.Settings.sUpdateUrl = base & "update.xml"
                                frm.Show()
                                ' No update.xml is written, so the request fails; the driver
                                ' closes every form, the "Network Error" message box included.
                                Using driver As New DialogDriver(Sub(f) f.Close())
                                    frm.tsmiCheckUpdate.PerformClick()
                                    Assert.Equal({"Network Error"}, driver.Captions)
                                End Using
                            End Using
                        Finally
                            My.Settings.sUpdateUrl = oldUrl
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub SendFeedbackAppendsReportsToTheFtpServerAndRefusesShortDetails()
        RunInFolder(Sub(dir)
                        Dim root As String = Path.Combine(dir, "ftp")
                        ' Reports go to Data.xml in private_html under the FTP root, so that
                        ' folder must exist.
                        Directory.CreateDirectory(Path.Combine(root, "private_html"))
                        Dim ftp As Process = StartFtpServer(root)
                        Try
                            Using frm As MainFrm = My.MyProject.Forms.MainFrm
                                frm.Show()
                                Dim shortRefused As Boolean = False
                                ' Two reports are sent in turn, so the second has to be appended
                                ' after the first.
                                For Each details As String In {"The encode list loses its order.", "Please add a preview window."}
                                    Dim sent As frmComments = Nothing
                                    Using driver As New DialogDriver(Sub(f)
                                                                         Dim c As frmComments = CType(f, frmComments)
                                                                         ' act is called on every tick while the window is
                                                                         ' open, so each window is filled only once.
                                                                         If sent Is c Then Return
                                                                         sent = c
                                                                         c.txtEmail.Text = "user@mail.example.org"
                                                                         c.rbFeature.Checked = True
                                                                         ' Details under 20 characters keep the focus and show the error.
                                                                         c.txtDetails.Focus()
                                                                         c.txtDetails.Text = "Too short."
                                                                         ' Moving the focus to Submit checks the details;
                                                                         ' "Too short." has 10 characters, so the focus stays
                                                                         ' in the details box and the error is shown.
                                                                         c.btnSubmit.Focus()
                                                                         shortRefused = c.txtDetails.Focused AndAlso c.lblError.Text = "Field must contain at least 20 characters."
                                                                         c.txtDetails.Text = details
                                                                         c.btnSubmit.Focus()
                                                                         ' BeginInvoke queues the click, so Submit runs after
                                                                         ' this tick handler returns; it shows the "Sent"
                                                                         ' message box that the driver closes.
                                                                         c.BeginInvoke(New Action(AddressOf c.btnSubmit.PerformClick))
                                                                     End Sub)
                                        frm.SendFeedbackToolStripMenuItem.PerformClick()
                                        Assert.Equal({"Sent"}, driver.Captions)
                                    End Using
                                    Assert.True(shortRefused)
                                Next
                            End Using
                        Finally
                            ' The server is stopped before the file is read, so its writes are
                            ' finished.
                            If Not ftp.HasExited Then ftp.Kill()
                            ftp.WaitForExit()
                        End Try

                        ' Data.xml holds several top-level Data elements and no single root, so it
                        ' is wrapped in All before parsing.
                        Dim reports As XElement() = XElement.Parse("<All>" & File.ReadAllText(Path.Combine(root, "private_html", "Data.xml")) & "</All>").Elements("Data").ToArray
                        Assert.Equal(2, reports.Length)
                        ' Returns the value of the one Item with that id, and throws when there is
                        ' none or more than one.
                        Dim item As Func(Of XElement, String, String) = Function(report, id) report.Elements("Item").Single(Function(x) x.Attribute("id").Value = id).Value
                        Assert.Equal("Please add a preview window.", item(reports(1), "Details"))
                        For Each report As XElement In reports
                            ' Items must appear in exactly this order in each report.
                            Assert.Equal({"Ticks", "Version", "OS", "Memory", "Email", "Reason", "Details"}, report.Elements("Item").Select(Function(x) x.Attribute("id").Value).ToArray)
                            Assert.Equal("user@mail.example.org", item(report, "Email"))
                            Assert.Equal("Feature Suggestion", item(report, "Reason"))
                            Assert.Equal(AppInfo.version.ToString, item(report, "Version"))
                        Next
                    End Sub)
    End Sub

End Class
