' Runs ffmpeg (for encoding and demuxing) and comskip as hidden child processes, and prepares the
' output folder they write into. It also rewrites the project file that comskip leaves behind, and
' drives the file-list menus and the media-info lookup. Each run method follows the same order:
' check the source exists, build a Process with ProcessGenie, post a status code and console title
' to the UI with Invoke, check processStoppedByUser, start the process, hand it to ConsoleData,
' record its id in processesRunning, block on WaitForExit, then check for cancellation again.
' MovieOutputDir is shared by every step. ffmpegEncode creates or replaces it through MakeSubDir
' when SecondPass is False, and AddNewfolder may rename it. A cancel by the user reaches the
' caller as ProcessStoppedByUserException.
Imports System.IO
Namespace Encode_It
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Downloader Events"

    ''' <summary>
    ''' Detaches both handlers from the downloader that raised the event, so it can no longer call
    ''' back into this form. A successful download returns quietly; a failure becomes an exception
    ''' in this handler.
    ''' </summary>
    Private Sub DownloadDone(ByVal sender As Object, ByVal e As FileDownloader.DownloadDoneEventArgs)

        Dim downloader As FileDownloader = sender

        RemoveHandler downloader.OnProgress, AddressOf DownloadProgress

        RemoveHandler downloader.OnDownloadDone, AddressOf DownloadDone

        If Not e.DownloadSuccessful Then
            ' A cancelled download is reported like any other user stop, so callers handle it with
            ' the same ProcessStoppedByUserException path; any other failure rethrows the
            ' downloader's own error object.
            If e.DownloadCanceled Then
                Throw _
                    New ProcessStoppedByUserException(
                        "Download canceled by user!")
            Else
                Throw e.DownloadError
            End If
        End If

    End Sub

#End Region

#Region "Run Processes Methods"

    ''' <summary>
    ''' Runs ffmpeg on SourceFile with ssettings and returns the full path of the file written
    ''' inside MovieOutputDir. The name comes from DestFileName with its extension replaced: "mpg"
    ''' when OutFileType is empty, otherwise OutFileType. For example, "clip.avi" with OutFileType
    ''' "mp4" is passed to Methods.changeFileNameExt with ".mp4", and the result is joined to
    ''' MovieOutputDir.
    ''' </summary>
    Private Function ffmpegEncode(ByVal ssettings As String, ByVal SourceFile As String, ByVal DestFileName As String, ByVal IsWpdJob As Boolean, Optional ByVal OutFileType As String = "") As String

        'Declare and define outputfile for ffmpeg
        Dim OutputFile As String = ""

        ' The source is checked before the Try, so a missing file reaches the caller unchanged and
        ' no output folder is created.
        If Not File.Exists(SourceFile) Then
            Throw New FileNotFoundException("filename passed to ffmpeg does not exists!")
        End If

        'Try encode
        Try

            'Declare items for ffmpeg
            Dim MyProcess As System.Diagnostics.Process = _
                ProcessGenie _
                    (EnginesDir("ffmpeg.exe"))

            'Create sub directory once
            If SecondPass = False Then
                ' The folder is set up only when SecondPass is False; SecondPass is reset to False
                ' after each successful run, so a run made while it is True writes into the folder
                ' the previous run prepared.
                MakeSubDir(DestFileName, IsWpdJob)
            End If

            'do encode...
            ' this DestFileName has the correct extension
            Select Case OutFileType

                Case ""
                    'encode doesn't pass a file type..therefore..mpg (mpeg-2)
                    OutputFile = Methods.changeFileNameExt(DestFileName, ".mpg")
                    OutputFile = _
                        System.IO.Path.Combine _
                            (MovieOutputDir, OutputFile)


                Case Else

                    ' Callers pass the bare type, such as "mp4", and the dot is added here.
                    OutFileType = "." & OutFileType
                    OutputFile = _
                        Methods.changeFileNameExt _
                            (DestFileName, OutFileType)
                    OutputFile = _
                        System.IO.Path.Combine _
                            (MovieOutputDir, OutputFile)

            End Select

            ' Nothing is inserted around ssettings, so it must carry its own leading and trailing
            ' spaces to separate it from the quoted input and output paths.
            MyProcess.StartInfo.Arguments = _
                " -i " & Methods.addQuotes(SourceFile) & _
                ssettings & _
                Methods.addQuotes(OutputFile)

            ' Invoke runs process_Change and UpdateConsoleTitle on the UI thread and waits for
            ' them, so this method is meant to run on a worker thread.
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), New Object() {"E"})
            frmConsole.Invoke(New UpdateConsoleTitle_Invoker(AddressOf UpdateConsoleTitle), New Object() {MyProcess.StartInfo, ""})

            ' Checking here lets a stop requested during setup end the job before ffmpeg is
            ' launched.
            If processStoppedByUser Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            Else
                'start process
                MyProcess.Start()

                'collect console output
                ConsoleData.Start(MyProcess, "", "")

                ' The Tag text is converted to ProcessPriorityClass; a process that has already
                ' exited is skipped.
                If Not MyProcess.HasExited Then
                    Process.GetProcessById(MyProcess.Id).PriorityClass = tsMI_ProcessPriority.Tag.ToString
                End If

                'add process id to processes running
                processesRunning.Add(MyProcess.Id)
                ' Blocks this worker thread until ffmpeg ends; the Exited handler attached by
                ' ProcessGenie runs when it does.
                MyProcess.WaitForExit()

                'check to see if an exception is throwed from ffmpeg's error output
                If Not IsNothing(MyConst.exceptionHolder) Then
                    ' An exception left in MyConst.exceptionHolder after the run is raised here,
                    ' ahead of the output-file check.
                    Throw MyConst.exceptionHolder
                End If

                'ffmpeg will write a file even if ffmpeg had an error!
                If Not File.Exists(OutputFile) Then
                    ' A missing output file is treated as bad options rather than as an I/O
                    ' failure.
                    Throw New ffmpegOptionsException("ffmpeg: file write error. Check options")
                End If

                'Check to see if process was stopped by user
                If processStoppedByUser Then
                    Throw New ProcessStoppedByUserException("Process was cancelled by user.")
                End If

                SecondPass = False
            End If

        Catch ex As Exception
            ' Cancellations are raised again with a fresh ProcessStoppedByUserException. For an
            ' options error the holder is cleared first, so the next run does not raise the same
            ' stored exception again.
            If TypeOf ex Is ProcessStoppedByUserException Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            ElseIf TypeOf ex Is ffmpegOptionsException Then
                MyConst.exceptionHolder = Nothing
                Throw New ffmpegOptionsException(ex.Message)
            Else
                Throw ex
            End If

        End Try

        'return outputfile
        Return OutputFile

    End Function

    ''' <summary>
    ''' Handler for Exited, attached in ProcessGenie. Only a process that is still running is
    ''' removed from processesRunning and killed. The handler is detached in every case, so it runs
    ''' at most once per Process.
    ''' </summary>
    Private Sub killProcess( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        ' The Process object is not disposed here: Exited can fire while its starter is still in
        ' HasExited or WaitForExit on the same object.
        Dim P As Process = sender

            If Not P.HasExited Then
                processesRunning.Remove(P.Id)
                P.Kill()
            End If

            RemoveHandler P.Exited, AddressOf killProcess

    End Sub

    ''' <summary>
    ''' Runs comskip on SrcFullPath. Comskip writes its side files beside the source, so this method
    ''' builds the source path without its extension, removes the old log, runs comskip, and moves
    ''' the .txt, .d2v and .cpf files into MovieOutputDir. It then rewrites the project file with
    ''' FixCuttermaranFiles using strFormat.
    ''' </summary>
    Private Sub runComSkip(ByVal SrcFullPath As String, ByVal strFormat As String)

        If Not File.Exists(SrcFullPath) Then
            Throw New FileNotFoundException("filename passed to comskip does not exists!")
        End If

        Try

            'declare comskip attributes
            Dim MyProcess As System.Diagnostics.Process = _
                ProcessGenie(EnginesDir("comskip.exe"))

            MyProcess.StartInfo.Arguments = _
                addQuotes(SrcFullPath)

            'destination log file
            Dim srcPathNoExt As String

            'comskip will always create the generated files from the actual file path
            'so obtain path and file-name from the current source path
            Dim SrcDir As String = _
                System.IO.Path.GetDirectoryName(SrcFullPath)

            ' For "C:\show.mpg" the directory is "C:\", which equals the root, so no extra
            ' backslash is added and the result is "C:\show". For "D:\tv\show.mpg" the result is
            ' "D:\tv" plus "\" plus "show".
            Dim SrcFilenameNoExt As String = _
                System.IO.Path.GetFileNameWithoutExtension(SrcFullPath)

            'gather pathname
            If SrcDir = _
                System.IO.Path.GetPathRoot(SrcFullPath) Then
                'path included is just (drive:\)..so don't add another slash

                srcPathNoExt = _
                    SrcDir & _
                    SrcFilenameNoExt
                'srcPathNoExt add a slash

            Else

                srcPathNoExt = _
                    SrcDir & _
                    "\" & _
                    SrcFilenameNoExt

            End If

            ' Removes the log from a previous run, so the log that ConsoleData is pointed at holds
            ' only this run's output. File.Delete does not throw when the file is absent.
            System.IO.File.Delete _
                (srcPathNoExt & ".log")

            ' ConsoleData gets two log paths: the one beside the source and one with the same name
            ' in MovieOutputDir.
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), New Object() {"C"})
            frmConsole.Invoke(New UpdateConsoleTitle_Invoker(AddressOf UpdateConsoleTitle), New Object() {MyProcess.StartInfo, ""})

            If processStoppedByUser Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            Else
                'start process
                MyProcess.Start()

                'collect console output
                'provide some hints as of where to search console output in the log file
                ConsoleData.Start(MyProcess, srcPathNoExt & ".log", System.IO.Path.Combine(MovieOutputDir, SrcFilenameNoExt & ".log"))

                'add process id to processes running
                processesRunning.Add(MyProcess.Id)
                ' Unlike the ffmpeg runs, comskip keeps the priority it was started with.
                MyProcess.WaitForExit()

                'Check to see if process was stopped by user
                If processStoppedByUser Then
                    Throw New ProcessStoppedByUserException("Process was cancelled by user.")
                End If

                'now delete/move comskip/avisynth files

                Dim ComskipFiles() As String = {".txt", ".d2v", ".cpf"}

                Dim x As Byte

                Dim srcFrom, DestFileName As String

                ' Each side file that exists is moved under the same name into MovieOutputDir.
                ' When the source already lives in MovieOutputDir the two paths are equal and the
                ' file stays put. A file of that name already in the destination makes File.Move
                ' throw, and that exception leaves through the Catch.
                For x = 0 To ComskipFiles.GetUpperBound(0)

                    'move file
                    If System.IO.File.Exists(srcPathNoExt & ComskipFiles(x)) Then

                        srcFrom = srcPathNoExt & ComskipFiles(x)
                        DestFileName = _
                            System.IO.Path.Combine _
                                (MovieOutputDir, SrcFilenameNoExt & ComskipFiles(x))

                        'is this file the same file?
                        If srcFrom <> DestFileName Then
                            'no
                            System.IO.File.Move _
                                (srcFrom, DestFileName)
                        End If

                    End If

                Next 'ComSkipFiles

                'Check to see if process was stopped by user
                If processStoppedByUser Then
                    Throw New ProcessStoppedByUserException("Process was cancelled by user.")
                End If

                'if we made it here...
                FixCuttermaranFiles(SrcFullPath, strFormat)

            End If

        Catch ex As Exception
            ' Only cancellation is re-created; any other error is rethrown to the caller.
            If TypeOf ex Is ProcessStoppedByUserException Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            Else
                Throw ex
            End If

        End Try

    End Sub

#End Region

#Region "Process Genie"

    ''' <summary>
    ''' Builds an unstarted Process for the given executable: hidden, without shell execute, and
    ''' with standard error redirected so it can be read from the Process object. Redirection
    ''' requires UseShellExecute to be False. Standard output is not redirected. Every Process
    ''' returned is wired to killProcess through Exited.
    ''' </summary>
    Private Function ProcessGenie(ByVal filename As String) As Process

        Dim MyProcess As New Process

        With MyProcess

            'collect console output
            With .StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
                .FileName = filename
                .RedirectStandardError = True
            End With

            ' Without this, Exited never fires and killProcess is never called.
            .EnableRaisingEvents = True

            AddHandler .Exited, AddressOf killProcess

        End With

        Return MyProcess

    End Function

#End Region

#Region "Demux"

    ''' <summary>
    ''' Splits dMpgFileIn with ffmpeg into a video-only .m2v and an audio file in MovieOutputDir,
    ''' both named after the source. It stores both paths in DemuxedVideoPath and DemuxedAudioPath
    ''' and hands them to PassVideoInfo. The text in duration is inserted as-is right after the
    ''' input and may be empty.
    ''' </summary>
    Private Sub runDemux(ByVal dMpgFileIn As String, ByVal DemuxAudioFmt As String, Optional ByVal duration As String = "")

        If Not File.Exists(dMpgFileIn) Then
            Throw New FileNotFoundException("filename passed to ffmpeg-demux does not exists!")
        End If

        Try
            Dim audioArgs As String

            'Declare and define ffmpeg
            Dim MyProcess As System.Diagnostics.Process = _
                ProcessGenie _
                    (EnginesDir("ffmpeg.exe"))

            'create path to the newly created files
            Dim filenameNoExt As String = _
                System.IO.Path.GetFileNameWithoutExtension(dMpgFileIn)

            DemuxedVideoPath = _
                System.IO.Path.Combine(MovieOutputDir, filenameNoExt & ".m2v")

            DemuxedAudioPath = _
                System.IO.Path.Combine(MovieOutputDir, filenameNoExt & "." & _
                                       DemuxAudioFmt)

            audioArgs = ""

            ' The match ignores case. "wav" is re-encoded with the options from aCodecString,
            ' which must end with a space because "-y" follows it directly. An empty format drops
            ' the audio. Any other format is copied unchanged; for example, "ac3" gives -acodec
            ' copy -f ac3 -y "<out>\show.ac3".
            Select Case DemuxAudioFmt.ToLower
                Case "wav"

                    audioArgs = _
                        String.Format("{0}-y {1}", aCodecString(DemuxAudioFmt), addQuotes(DemuxedAudioPath))

                Case ""

                    audioArgs = " -an "
                    ' With no audio, a small text file takes the place of the audio file, so
                    ' DemuxedAudioPath still names a file that exists. WriteAllText with False
                    ' overwrites an existing one.
                    DemuxedAudioPath = _
                        System.IO.Path.Combine(MovieOutputDir, "NoAudioStreamFound.mp2")
                    My.Computer.FileSystem.WriteAllText(DemuxedAudioPath, "No Audio Stream Found!", False)

                Case Else
                    audioArgs = _
                        String.Format("-acodec copy -f {0} -y {1}", DemuxAudioFmt, addQuotes(DemuxedAudioPath))

            End Select

            ' With duration empty and ac3 audio this becomes  -i "in.mpg"  -dts_delta_threshold 0
            ' -vcodec copy -f mpeg2video -y "<out>\in.m2v" -acodec copy -f ac3 -y "<out>\in.ac3".
            MyProcess.StartInfo.Arguments = _
                String.Format( _
                    " -i {0} {1} -dts_delta_threshold 0 -vcodec copy -f mpeg2video -y {2} {3} ", _
                        addQuotes(dMpgFileIn), _
                        duration, _
                        addQuotes(DemuxedVideoPath), _
                        audioArgs)

            'start process
            If processStoppedByUser Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            Else
                'start process
                MyProcess.Start()

                'display process title bar on console window
                lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), New Object() {"D"})
                frmConsole.Invoke(New UpdateConsoleTitle_Invoker(AddressOf UpdateConsoleTitle), New Object() {MyProcess.StartInfo, "ffmpeg-demux"})

                'collect console output
                ConsoleData.Start(MyProcess, "", "")

                ' Here the process is started before the status and console title are posted, the
                ' reverse of the order used for encoding.
                If Not MyProcess.HasExited Then
                    Process.GetProcessById(MyProcess.Id).PriorityClass = tsMI_ProcessPriority.Tag.ToString
                End If

                'add process id to running processes
                processesRunning.Add(MyProcess.Id)
                MyProcess.WaitForExit()

                'Check to see if process was stopped by user
                If processStoppedByUser Then
                    Throw New ProcessStoppedByUserException("Process was cancelled by user.")
                End If

                'Delete Log Files
                DeleteLogFiles(MovieOutputDir)

                'save info
                If Not PassVideoInfo Is Nothing Then

                    PassVideoInfo.PassFileNames(DemuxedVideoPath, DemuxedAudioPath)
                    PassVideoInfo.WriteDvdAuthorGFD()

                End If

            End If 'processStoppedByUser

        Catch ex As Exception

            ' A FileNotFoundException raised inside the Try is shown in a message box and
            ' swallowed, so the method returns normally and the caller moves on. The existence
            ' check at the top sits outside the Try and still throws to the caller.
            If TypeOf ex Is ProcessStoppedByUserException Then
                Throw New ProcessStoppedByUserException("Process was cancelled by user.")
            ElseIf TypeOf ex Is FileNotFoundException Then
                MsgBox(ex.Message & vbNewLine & _
                       "or bad source file.", _
                       MsgBoxStyle.OkOnly, _
                       "File Error")
            Else
                Throw ex
            End If

            'Throw ex Or show msgbox with error
            'This, so your child instance Can still process other files
            'tell the user that a file passed to demux was not found
            'or had errors

        End Try

    End Sub


#End Region

#Region "Fix Cuttermaran files"

    ''' <summary>
    ''' Rewrites the first .cpf in MovieOutputDir whose name starts with the source's base name. For
    ''' "ac3" and "mp2" it renames the referenced audio file and expands the empty CurrentFiles
    ''' element to reference an audio file too; for any other format it leaves the text as it was.
    ''' Every error, including no matching .cpf (cpfPaths(0) then throws), ends in a message box and
    ''' is not rethrown.
    ''' </summary>
    Private Sub FixCuttermaranFiles(ByVal fileName As String, ByVal strFormat As String)

        'This strips proper path from cpf file
        'changes from mp2 to ac3
        'moves to another folder highly based on autoit script found here
        '	http://forum.doom9.org/showpost.php?p=882644&postcount=34

        Try
            Dim cpfFile As FileInfo

            'filename is without extension
            fileName = _
                System.IO.Path.GetFileNameWithoutExtension(fileName)

            'expected file/path
            Dim cpfPaths() As String _
                = Directory.GetFiles( _
                    MovieOutputDir, _
                    String.Concat(fileName, "*.cpf"), _
                    SearchOption.TopDirectoryOnly)

            ' Only the first path returned is used when several files match the pattern.
            cpfFile = New FileInfo(cpfPaths(0))

            'create a temporary file(CPF)
            Dim tempCPFPath As FileInfo = New System.IO.FileInfo(Path.GetTempFileName())
            Dim textCommandFile, strFind, strReplace As String

            textCommandFile = ""

            'original
            strFind = "<CurrentFiles refVideoFiles=""0"" />"

            'and replace with
            strReplace = "<CurrentFiles refVideoFiles=""0"">" & vbNewLine & _
                        "<currentAudioFiles refAudioFiles=""1"" />" & _
                        vbNewLine & "</CurrentFiles>"

            ' LCase makes "AC3" and "ac3" take the same branch.
            Select Case LCase(strFormat)

                Case "ac3"

                    'get text
                    Dim ac3Reader As StreamReader = cpfFile.OpenText()
                    ' The String.Replace below matches case exactly, while the VB Replace after it
                    ' uses CompareMethod.Text: it ignores case, starts at position 1 and replaces
                    ' every occurrence (count -1).
                    textCommandFile = ac3Reader.ReadToEnd()

                    'if we have one, change the mp2 file rep in cpf into ac3
                    textCommandFile = _
                        textCommandFile.Replace(appendStr & LCase(".mp2"), appendStr & ".ac3")

                    'replace the current files to reference video and audio files
                    'so we can edit those out
                    textCommandFile = _
                        Replace(textCommandFile, strFind, strReplace, 1, -1, CompareMethod.Text)

                    'close stream reader
                    ac3Reader.Close()

                Case "mp2"

                    'get text
                    Dim mp2Reader As StreamReader = cpfFile.OpenText()
                    ' Same as the ac3 branch, except the audio name ending appendStr & ".mp2"
                    ' becomes appendStr & ".mpa".
                    textCommandFile = mp2Reader.ReadToEnd()

                    'change mp2 in cpf file to mpa
                    textCommandFile = _
                        textCommandFile.Replace(appendStr & LCase(".mp2"), appendStr & ".mpa")

                    'replace the current files to reference video and audio files
                    'so we can edit those out
                    textCommandFile = _
                        Replace(textCommandFile, strFind, strReplace, 1, -1, CompareMethod.Text)

                    'close stream reader
                    mp2Reader.Close()

                Case Else
                    ' Other audio formats, and a clip without audio, keep the project as comskip
                    ' wrote it.
                    textCommandFile = File.ReadAllText(cpfFile.FullName)

            End Select

            ' The new text is written and closed in a temporary file first. The original is then
            ' deleted and the temporary file copied over its full path, with overwrite set.
            Dim tempWriter As System.IO.StreamWriter 'Use text writer to make text editable
            tempWriter = tempCPFPath.CreateText
            tempWriter.Write(textCommandFile)
            tempWriter.Close()
            'now to write out the cpf file
            cpfFile.Delete()
            tempCPFPath.CopyTo(cpfFile.FullName, True)

            'delete temporary file(CPF)
            tempCPFPath.Delete()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")

        End Try

    End Sub

#End Region

#Region "Delete Logfiles"

    ''' <summary>
    ''' Does nothing unless My.Settings.sDeleteLogs is set. Otherwise, each entry of postDeleteFiles
    ''' whose matching postDeleteFilesChecked flag is True is used as a Directory.GetFiles search
    ''' pattern, such as "*.log". Every match in the top level of dirName is deleted.
    ''' </summary>
    Private Sub DeleteLogFiles(ByVal dirName As String)

        If Not My.Settings.sDeleteLogs Then Exit Sub

        Dim i As Byte
        For i = 0 To postDeleteFiles.Count - 1

            If postDeleteFilesChecked(i) = True Then

                Dim postDeleteFilesPath As String(), singlePath As String

                postDeleteFilesPath = Directory.GetFiles(dirName, postDeleteFiles(i), SearchOption.TopDirectoryOnly)

                For Each singlePath In postDeleteFilesPath
                    Dim fileToDelete As FileInfo
                    fileToDelete = New FileInfo(singlePath)
                    fileToDelete.Delete()
                Next
            End If

        Next

    End Sub

#End Region

#Region "Job Type"
    ''' <summary>
    ''' For the listed shortcuts the job type is read from the row's Demux, "- Ad(s)" and Encode
    ''' cells and packed into a number through BinaryToByte. Demux is bit 0, ads is bit 1 and Encode
    ''' is bit 2.
    ''' </summary>
    Private Function GetJobType(ByVal dgRow As System.Windows.Forms.DataGridViewRow, Optional ByVal JobTypeShortCut As Methods.frameJobType = Methods.frameJobType.S_None) As SByte
        Dim JobType As SByte

        Select Case JobTypeShortCut

            Case Methods.frameJobType.E_MPEG2, _
                Methods.frameJobType.D_PAL_Full, _
                Methods.frameJobType.C_PAL_Wide, _
                Methods.frameJobType.B_NTSC_Full, _
                Methods.frameJobType.A_NTSC_Wide, _
                Methods.frameJobType.Q_Demutiplex, _
                Methods.frameJobType.R_AdScan

                JobType = _
                    BinaryToByte( _
                    CBool(dgRow.Cells("Demux").Value), _
                    CBool(dgRow.Cells("- Ad(s)").Value), _
                    CBool(dgRow.Cells("Encode").Value))

            Case Else

                ' Any other shortcut gets E_ReEncodeAllOptions, the value of Encode alone.
                JobType = JobEnct.E_ReEncodeAllOptions

        End Select
        Return JobType
    End Function

    Private Function BinaryToByte(ByVal demuxBit0 As Boolean, ByVal adsBit1 As Boolean, ByVal EncodeBit2 As Boolean) As Byte

        ' CInt(True) is -1 and CInt(False) is 0, so squaring turns True into 1 and False into 0.
        ' The digits are ordered Encode, ads, Demux; for example Encode True, ads False and Demux
        ' True give "101".
        Dim bits As String = (CInt(EncodeBit2) ^ 2).ToString & (CInt(adsBit1) ^ 2).ToString & (CInt(demuxBit0) ^ 2).ToString

        Dim num, n As Byte

        For n = 1 To Len(bits)

            ' The digits are read from the right, each weighted by 2^(n-1): for "101" that is 1*1
            ' + 0*2 + 1*4 = 5, so the result ranges from 0 to 7.
            num = num + CDbl(Mid$(bits, Len(bits) - n + 1, 1)) * 2 ^ (n - 1)

        Next

        Return CByte(Math.Abs(num))

    End Function
#End Region

#Region "Make Dir"

    ''' <summary>
    ''' Makes MovieOutputDir ready for output. dirName is used only in the question shown to the
    ''' user. TotalTimeSw is paused while a dialog may be open and restarted only when the method
    ''' reaches its end, so it stays stopped when an exception leaves the method. Access and I/O
    ''' errors are wrapped in ffmpegOptionsException, which ffmpegEncode raises again as an options
    ''' error.
    ''' </summary>
    Private Sub MakeSubDir(ByVal dirName As String, Optional ByVal IsWpdJob As Boolean = False)

        Dim DeleteDirAnswer As DialogResult, _
        DirExists As Boolean = True, deleteQuestionMsg As String

        Try

            'pause time elapsed watch, this must start after dialog is closed
            TotalTimeSw.Stop()

            'set msg to user
            deleteQuestionMsg = String.Format("Directory {0} already exists. Overwrite?", addQuotes(dirName))

            'Try addNewFolder or auto-overwrite dir without user input 
            'based on whether user set settings or a wpd auto job was detected
            If My.Settings.sOverWrite OrElse IsWpdJob Then

                ' When overwriting is set in the settings, or for a wpd job, an existing folder is
                ' deleted permanently without asking and then recreated empty.
                If Directory.Exists(MovieOutputDir) Then
                    My.Computer.FileSystem.DeleteDirectory(MovieOutputDir, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                End If

                Directory.CreateDirectory(MovieOutputDir)

            Else

                'Nope, show popup menu and ask user what would they like to do
                'Does Overwrite Dir Exist?
                Select Case Directory.Exists(MovieOutputDir)

                    Case False
                        Directory.CreateDirectory(MovieOutputDir)

                    ' DirExists is always True, so this branch handles an existing folder: the
                    ' user chooses Yes to replace it, No to use a numbered new folder, or Cancel
                    ' to stop the whole job.
                    Case DirExists
                        'Try to delete dir if user chooses to overwrite
                        DeleteDirAnswer = Me.Invoke(New DeleteMessageBox_Invoker(AddressOf DeleteMessageBox), New Object() {deleteQuestionMsg})

                        Select Case DeleteDirAnswer

                            Case DialogResult.Yes
                                My.Computer.FileSystem.DeleteDirectory(MovieOutputDir, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                                Directory.CreateDirectory(MovieOutputDir)

                            Case DialogResult.No
                                AddNewfolder()

                            Case DialogResult.Cancel
                                ' The flag is set before throwing, so later checks of
                                ' processStoppedByUser elsewhere also see the stop.
                                processStoppedByUser = True
                                Throw New ProcessStoppedByUserException("Process was cancelled by user.")

                        End Select

                End Select

            End If

            'resume
            TotalTimeSw.Start()

        Catch ex As System.UnauthorizedAccessException
            Throw _
                New ffmpegOptionsException("mkDir error: " & ex.Message, ex)
        Catch ex As System.IO.IOException
            Throw _
                New ffmpegOptionsException("mkDir error: " & ex.Message, ex)
        End Try


    End Sub

    Private Function DeleteMessageBox(ByVal userMsg As String) As System.Windows.Forms.DialogResult
        ' Yes is the default button, so pressing Enter replaces the existing folder.
        Return MessageBox.Show(userMsg, "Folder already exist", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
    End Function

    ''' <summary>
    ''' Appends the first free "_n" suffix to MovieOutputDir and creates that folder. For example,
    ''' with "show_1" and "show_2" already present, MovieOutputDir becomes "show_3". Every later
    ''' output path is built from the changed MovieOutputDir.
    ''' </summary>
    Private Sub AddNewfolder()

        Dim seq As Integer = 1

        Do While Directory.Exists(MovieOutputDir & "_" & seq)
            seq = seq + 1
        Loop

        MovieOutputDir = MovieOutputDir & "_" & seq
        Directory.CreateDirectory(MovieOutputDir)

    End Sub

#End Region

#Region "File Dialogs"

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

#End Region

#Region "Settings"

    ''' <summary>
    ''' Resets the settings and rebuilds the form from them: the preset list is set to A_NTSC_Wide,
    ''' the paths and preset files are restored, and the save-all handler is called with a new menu
    ''' item named "tsmiShowAll" as sender and no event args.
    ''' </summary>
    Private Sub ClearAllSettings_tsmItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllSettingsToolStripMenuItem.Click

        Me.cmbPresets.SelectedIndex = frameJobType.A_NTSC_Wide
        My.Settings.Reset()
        Me.RestoreSourceOutputPaths()
        Me.RestoreFiles(e)
        Me.dg1ContextMenuSaveAll_Clicked(New ToolStripMenuItem() With {.Name = "tsmiShowAll"}, Nothing)

    End Sub

    Private Sub RestoreSourceOutputPaths()

        ' The lists are emptied first, so only the source and output directories read after the
        ' reset remain.
        Me.CmbSrcPath.Items.Clear()
        Me.cmbOutputPath.Items.Clear()
        Me.LstFileNames.Items.Clear()

        Me.CmbSrcPath.Text = GetSrcDir
        FillList(GetSrcDir)
        Me.cmbOutputPath.Text = GetOutputDir
        Me.cmbOutputPath.Items.Add(GetOutputDir)

    End Sub

    Private Sub RestoreFiles(ByVal e As System.EventArgs)

        ' A fresh static preset set is created and saved before the preset change handler runs
        ' against it.
        Presets.CreateNewPreset(Presets.PresetTypes.xmlStaticPresets)
        Presets.SavePresets()
        Me.cmbPresets_SelectedIndexChanged(cmbPresets, e)

    End Sub

#End Region

#Region "Add Source to listview"

    Private Sub txtSrcPath_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSrcPath.MouseHover, cmbOutputPath.MouseHover

        ' Both path combo boxes share this handler; the tooltip shows the full text, which may be
        ' too long for the box.
        Dim cbo As ComboBox = sender

        MainToolTip.SetToolTip(cbo, cbo.Text)

    End Sub


#End Region

#Region "Listview Items"

    ''' <summary>
    ''' Returns True at the first selected item whose second column IsAvsScript accepts. An empty
    ''' selection, or one without scripts, leaves the default False.
    ''' </summary>
    Private Function ContainsAvsScript(ByVal e As System.Windows.Forms.ListView.SelectedListViewItemCollection) As Boolean

        For Each itm As System.Windows.Forms.ListViewItem In e
            If IsAvsScript(itm.SubItems(1).Text) Then
                ContainsAvsScript = True
                Exit For
            End If
        Next

    End Function

    Private Sub LstFileNames_MutipleItemsSelected(ByVal e As System.Windows.Forms.ListView.SelectedListViewItemCollection)

        'un bold previous text
        A_SetItemTextBold(Nothing)

        ' With several items selected only adding stays on, and adding to a script also stays on
        ' when no selected item is a script.
        If ContainsAvsScript(e) Then
            MnuItemsEnabled(_mnuEditItem:=False, _mnuPlaySrc:=False, _mnuItemAdd:=True, _mnuAddToScript:=False, _mnuItemDel:=False, _mnuInfo:=False)
        Else
            MnuItemsEnabled(_mnuEditItem:=False, _mnuPlaySrc:=False, _mnuItemAdd:=True, _mnuAddToScript:=True, _mnuItemDel:=False, _mnuInfo:=False)
        End If

    End Sub

    Private Sub LstFileNames_NoItemsSelected()

        ClearSelection(Item.C_InfoCtrls)

    End Sub

    ''' <summary>
    ''' Column 1 holds the file name and column 2 the link. A local .avs can be edited but not added
    ''' to a script. Other local files can be played, added to a script and deleted. Remote items
    ''' can never be deleted or edited. Only YouTube and Google links can be played.
    ''' </summary>
    Private Sub LstFileNames_OneItemSelected(ByVal e As System.Windows.Forms.ListViewItem)

        Dim filenameFromCol As String = e.SubItems(1).Text

        'Was source local?
        If IsLocalFile(filenameFromCol) Then

            Select Case IO.Path.GetExtension(filenameFromCol).ToLower

                Case ".avs"
                    MnuItemsEnabled(_mnuEditItem:=True, _mnuPlaySrc:=True, _mnuItemAdd:=True, _mnuAddToScript:=False, _mnuItemDel:=True, _mnuInfo:=True)

                Case Else
                    MnuItemsEnabled(_mnuEditItem:=False, _mnuPlaySrc:=True, _mnuItemAdd:=True, _mnuAddToScript:=True, _mnuItemDel:=True, _mnuInfo:=True)

            End Select


        Else

            'source is an internet link..what kind?
            Dim SrcLinkType As Methods.LinkType = _
                Methods.WhereIsThisFile(e.SubItems(2).Text)

            Select Case SrcLinkType

                Case Methods.LinkType.A_YouTube, Methods.LinkType.B_Google

                    MnuItemsEnabled(_mnuEditItem:=False, _mnuPlaySrc:=True, _mnuItemAdd:=True, _mnuAddToScript:=False, _mnuItemDel:=False, _mnuInfo:=True)

                Case Else

                    MnuItemsEnabled(_mnuEditItem:=False, _mnuPlaySrc:=False, _mnuItemAdd:=True, _mnuAddToScript:=False, _mnuItemDel:=False, _mnuInfo:=True)

            End Select

        End If

    End Sub

    Private Sub MnuItemsEnabled(ByVal _mnuEditItem As Boolean, ByVal _mnuPlaySrc As Boolean, ByVal _mnuItemAdd As Boolean, ByVal _mnuAddToScript As Boolean, ByVal _mnuItemDel As Boolean, ByVal _mnuInfo As Boolean)

        mnuEditItem.Enabled = _mnuEditItem
        mnuPlaySrc.Enabled = _mnuPlaySrc
        mnuItemAdd.Enabled = _mnuItemAdd
        mnuAddToScript.Enabled = _mnuAddToScript
        mnuItemDel.Enabled = _mnuItemDel

        ' While a lookup is running the info controls are left disabled, so a change of selection
        ' cannot start a second lookup.
        If Not RetrievingInfo Then
            C_InfoEnabled(_mnuInfo)
        End If

    End Sub

#End Region

#Region "Get Info"
    Private Sub C_InfoEnabled(ByVal value As Boolean)
        mnuInfo.Enabled = value
        btnInfo.Enabled = value
    End Sub

    ''' <summary>
    ''' Runs GetMediaInfo on a thread-pool thread through the delegate's BeginInvoke. The UI thread
    ''' polls every 5 ms and calls DoEvents meanwhile, which keeps the form responsive and lets the
    ''' worker's Me.Invoke calls run. EndInvoke rethrows any exception from the worker and writes
    ''' the ByRef threadId back.
    ''' </summary>
    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click, mnuInfo.Click

        RetrievingInfo = True

        C_InfoEnabled(False)
        StartWait("Getting media information")

        ' The first selected item is bolded to mark which file the shown information belongs to.
        A_SetItemTextBold(Me.LstFileNames.SelectedItems(0))

        Dim gmi As New GetMediaInfo_Invoker(AddressOf GetMediaInfo)

        Dim GetMediaInfo_asyncResult As IAsyncResult

        Dim threadId As Integer

        GetMediaInfo_asyncResult = gmi.BeginInvoke(LstFileNames(1), threadId, Nothing, Nothing)

        Do Until GetMediaInfo_asyncResult.IsCompleted
            My.Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop 'Gmi_asyncresult

        ' Whatever the worker threw, the wait ends and a later lookup may start.
        Try
            gmi.EndInvoke(threadId, GetMediaInfo_asyncResult)
        Finally

            ' Close asyncwaithandle
            GetMediaInfo_asyncResult.AsyncWaitHandle.Close()

            EndWait()

            ' The selection is kept: clearing it would blank the labels again at once, since
            ' lstFileNames_ItemSelectionChanged clears them on every change of selection.

            RetrievingInfo = False
        End Try

    End Sub

    ''' <summary>
    ''' Bolds only ItemToKeepBold and sets every other item to regular; passing Nothing makes all of
    ''' them regular. Each item gets a new Font built from the list's font.
    ''' </summary>
    Private Sub A_SetItemTextBold(ByVal ItemToKeepBold As ListViewItem)

        'bold selected
        Dim LvwItem As ListViewItem
        For Each LvwItem In LstFileNames.Items
            If ItemToKeepBold IsNot LvwItem Then
                LvwItem.Font = New Font(LstFileNames.Font, System.Drawing.FontStyle.Regular)
            Else
                LvwItem.Font = New Font(LstFileNames.Font, System.Drawing.FontStyle.Bold)
            End If
        Next

    End Sub

    Private Sub B_ClearInfo()

        Dim cnt As Label

        ' Empties all eight video and audio info labels.
        For Each cnt In New Label() {Me.lblVideoFormat, Me.lblVideoSize, Me.lblVideoLength, Me.lblVideoBitrate, Me.lblAudioFormat, Me.lblAudioCHs, Me.lblAudioLength, Me.lblAudioBitrate}
            cnt.Text = ""
        Next cnt

    End Sub

    ''' <summary>
    ''' Each Case is an exact match on the combined value, so A_UnBoldText Or C_InfoCtrls unbolds
    ''' the items and disables the info controls; a value that matches no case does nothing.
    ''' </summary>
    Private Sub ClearSelection(ByVal cs As Item)

        Select Case cs
            Case Item.A_UnBoldText
                A_SetItemTextBold(Nothing)
            Case Item.B_InfoLabels
                B_ClearInfo()
            Case Item.C_InfoCtrls
                C_InfoEnabled(False)
            Case Item.A_UnBoldText Or Item.B_InfoLabels
                A_SetItemTextBold(Nothing)
                B_ClearInfo()
            Case Item.A_UnBoldText Or Item.C_InfoCtrls
                A_SetItemTextBold(Nothing)
                C_InfoEnabled(False)
            Case Item.B_InfoLabels Or Item.C_InfoCtrls
                B_ClearInfo()
                C_InfoEnabled(False)
            Case Item.A_UnBoldText Or Item.B_InfoLabels Or Item.C_InfoCtrls
                A_SetItemTextBold(Nothing)
                B_ClearInfo()
                C_InfoEnabled(False)
        End Select

    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by btnInfo_Click. For a local file the ffmpegInfo object
    ''' is built on this thread before Invoke hands it to mediaInfo_Change on the UI thread. Unknown
    ''' links do nothing, and every other link type calls DownloadedMediaInfo on the UI thread.
    ''' </summary>
    Private Sub GetMediaInfo(ByVal filename As String, ByRef threadId As Integer)

        Try

            threadId = Threading.Thread.CurrentThread.ManagedThreadId

            Select Case WhereIsThisFile(filename)


                Case LinkType.D_LocalFile

                    ' The IsHandleCreated check skips Invoke when the form has no window handle.
                    ' An InvalidOperationException from Invoke, as when the handle is destroyed in
                    ' between, is caught and ignored below.
                    If Me.IsHandleCreated Then Me.Invoke(New mediaInfo_Change_Invoker(AddressOf mediaInfo_Change), New ffmpegInfo(filename))

                Case LinkType.E_Unknown

                    Exit Sub

                Case Else

                    If Me.IsHandleCreated Then Me.Invoke(New DownloadedMediaInfo_Invoker(AddressOf DownloadedMediaInfo))

            End Select

        Catch ex As InvalidOperationException

        End Try

    End Sub


#End Region

End Class
End Namespace
