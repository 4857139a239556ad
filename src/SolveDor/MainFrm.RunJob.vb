' Runs every queued job in the DG1 grid, one row at a time, and reports progress and results back
' to the grid through Invoke, because this work runs off the UI thread. For each row it reads cell
' values and the "±"-delimited Options string, and downloads YouTube or remote sources to a temp
' folder first. It then probes the file with ffmpegInfo and builds separate ffmpeg video and audio
' argument strings for the row's frame job type. GetJobType picks between demux, Comskip,
' re-encode, device transfer and upload. The row state lives in form fields such as ActiveJobType,
' MovieOutputDir, PassVideoInfo, SecondPass and appendStr, which the called helpers read. A
' two-pass encode jumps back to rebuild its arguments for pass 2 and runs the dispatch again.
Imports Encode_It.MyConst
Imports System.Configuration, System.ComponentModel, System.IO, Encode_It.Methods
Imports Encode_It.YouTube, Encode_It.FileDownloader
Imports System.Net, System.Net.Security, System.Security.Cryptography.X509Certificates

Namespace Encode_It
Partial Class MainFrm
    Inherits Form

    ''' <summary>
    ''' Numbered as a Byte so the value can be stored and compared as a small integer.
    ''' </summary>
    Public Enum ProjectType As Byte
        ''' <summary>Default project Type: UseAdd new Project</summary>
        UserAddNew = 0
        ''' <summary>If the calling project is already in memory from a previous instance and then calls Demux add-in then this is the first code to run</summary>
        FirstInstance = 1
        ''' <summary>Reserved for DragDrop instance add-in.</summary>
        AddNewMultiInstance_DragDrop = 2
    End Enum

    ''' <summary>
    ''' Flags enum whose values are powers of two, so they combine bitwise; for example A_UnBoldText
    ''' Or C_InfoCtrls gives 5, and a test with And picks out each part.
    ''' </summary>
    <Flags()> _
    Protected Enum Item As Byte
        A_UnBoldText = 1
        B_InfoLabels = 2
        C_InfoCtrls = 4
    End Enum

    Private Enum State As Byte
        Enable = 0
        Disable = 1
    End Enum

    ''' <summary>
    ''' What a row asks for, as GetJobType reads it: Demux is bit 0, "- Ad(s)" bit 1 and Encode bit 2.
    ''' </summary>
    Private Enum JobEnct As SByte
        A_No_Processing = 0
        B_DemuxOnly = 1
        C_Comskip_Only = 2
        D_Comskip_Demux = 3
        E_ReEncodeAllOptions = 4
        F_ReEncodeNoCombo = 5
        G_ReEncodeComskipOnly = 6
        H_ReEncodeComskip_Demux = 7
    End Enum

    ''' <summary>
    ''' HandleCertificationCheck has the RemoteCertificateValidationCallback signature and accepts a
    ''' server certificate only when SslPolicyErrors reports no error at all.
    ''' </summary>
    Protected Class CertificateHandler
        Public Function HandleCertificationCheck(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
            Return sslPolicyErrors = Net.Security.SslPolicyErrors.None
        End Function
    End Class

#Region "FFMPEG Job Setup Declarations"
    ''' <summary>
    ''' arguments is the output root folder, not ffmpeg options; each row's output lands in
    ''' arguments\ActiveProjectName\Filename. Rows run in grid order, and a failure on one row is
    ''' shown on that row while the loop moves on to the next.
    ''' </summary>
    Private Sub A_RunJob(ByVal arguments As String)
        Dim passNum As String
        Dim IsLocalDir As Boolean
        Dim IsLocalDev As Boolean
        Dim IsUploadYou As Boolean
        Dim bMediaTransfer As Boolean
        Dim dirDeviceIDnumber As String
        Dim dirDevicePath As String
        Dim MtpDeviceName As String
        Dim uTubeTitle As String
        Dim uTubeDescription As String
        Dim uTubeCategory As String
        Dim uTubeKeywords As String
        Dim uTubeUsername As String
        Dim copytsStr As String
        Dim asyncStr As String
        Dim diDestPath As String
        Dim aKhz As String
        Dim aChs As String
        Dim vGop As String
        Dim vFps As String
        Dim fpsArg As String
        Dim aCodec As String
        Dim vAspect As String
        Dim aspectArg As String
        Dim vBitRate As String
        Dim vBitRateArg As String
        Dim vResolution As String
        Dim vPasses As String
        Dim vDeinterlace As String
        Dim vHiQuality As String
        Dim vCrop As String
        Dim vDur As String
        Dim vTarget As String
        Dim startJobType As frameJobType
        Dim outFileFullpath As String
        Dim aBitRate As String
        Dim outputVcodecStr As String
        Dim outputFormat As String
        Dim outputIFrmAcodec As String
        Dim ffmpeg_Audio As String
        Dim ffmpeg_Video As String
        Dim sFullFileName As String
        Dim sFilename As String
        Dim sCustomArgs As String
        Dim sArgs As String
        Dim pDur As Double 'Raw number of seconds for the timespan argument.
        Dim iFrm As ffmpegInfo
        Dim srcACodec As String
        Dim src As Methods.LinkType
        Dim downloadTempDir As String
        Dim NewFilename As String
        Dim PathInfo As DirectoryInfo
        Dim parentDir As DirectoryInfo
        ' Every flag and argument string below is reassigned per row, so no value carries over
        ' from the previous row except the form fields the helpers set.
        For Each drow As DataGridViewRow In DG1.Rows

            ' The stop request is checked only between rows, so an encode already running is not
            ' cut short by this test.
            If processStoppedByUser Then
                BGW1_IsWorking = False
                Return
            End If

            ' These reads and conversions come before the Try, so a missing column, a Nothing cell
            ' or a JobType that is not a number from 0 to 255 throws out of A_RunJob instead of
            ' marking just this row.
            sFullFileName = drow.Cells.Item("FullPath").Value.ToString
            sFilename = drow.Cells.Item("Filename").Value.ToString
            sCustomArgs = arguments
            sArgs = drow.Cells.Item("Options").Value.ToString

            ActiveClipNum = CInt(drow.Cells.Item("Clip").Value)
            ActiveClipName = sFilename
            ActiveJobType = CByte(drow.Cells.Item("JobType").Value.ToString)
            ' Only a DVD preset row makes a DVD project; one left from an earlier row is dropped.
            PassVideoInfo = Nothing
            ' GetFullPath normalises the joined path; for example "D:\Out", project "Proj" and
            ' file "clip" give "D:\Out\Proj\clip".
            MovieOutputDir = System.IO.Path.GetFullPath(sCustomArgs & "\" & ActiveProjectName & "\" & sFilename)

            Try
                'Before getting media information, download if Youtube or http:// link
                src = WhereIsThisFile(sFullFileName)
                Select Case src
                    Case LinkType.A_YouTube
                        ' Video downloads stay behind the same check as the link lookup (DownloadInfo).
                        If Not uTubeDownloadEnabled() Then Throw New UnauthorizedAccessException("Video download is not enabled.")
                        downloadTempDir = GetTempDirectory(TempDirType.UserDefined, True)
                        ' An empty passNum resets the row's progress display before the download
                        ' starts.
                        DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), drow, "")
                        sFullFileName = fileDownload(sFullFileName, System.IO.Path.Combine(downloadTempDir, sFilename & ".flv"))

                    Case LinkType.C_RemoteFile
                        downloadTempDir = GetTempDirectory(TempDirType.UserDefined, True)
                        DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), drow, "")
                        sFullFileName = fileDownload(sFullFileName, System.IO.Path.Combine(downloadTempDir, GetHttpFileName(sFullFileName)))
                End Select

                'Next get all the properties of this source file.
                IsLocalDir = False
                IsLocalDev = False
                IsUploadYou = False

                ' getInfoS returns the text after each key up to the terminator; the upload fields
                ' below use a different terminator so their free text can contain "±".
                outputFormat = getInfoS(sArgs, "vFormat:=", "±")
                outputVcodecStr = vCodecString(getInfoS(sArgs, "vCodec:=", "±"))
                copytsStr = getInfoS(sArgs, "-copyts:=", "±")
                diDestPath = getInfoS(sArgs, "MscDestPath:=", "±")

                dirDeviceIDnumber = getInfoS(sArgs, "MtpDeviceID:=", "±")
                dirDevicePath = getInfoS(sArgs, "MtpDestPath:=", "±")
                MtpDeviceName = getInfoS(sArgs, "MtpDeviceName:=", "±")

                'Determine what type of media transfer this job is calling for.
                If Not diDestPath = "" AndAlso Directory.Exists(Directory.GetDirectoryRoot(diDestPath)) Then
                    IsLocalDir = Not IsLocalDev
                ElseIf Not dirDeviceIDnumber = "" AndAlso IsNumeric(dirDeviceIDnumber) AndAlso Not dirDevicePath = "" Then
                    IsLocalDev = Not IsLocalDir
                End If

                uTubeTitle = getInfoS(sArgs, "uTubeTitle:=", "~±Ç")
                uTubeDescription = getInfoS(sArgs, "uTubeDescription:=", "~±Ç")
                uTubeCategory = getInfoS(sArgs, "uTubeCategory:=", "~±Ç")
                uTubeKeywords = getInfoS(sArgs, "uTubeKeywords:=", "~±Ç")
                uTubeUsername = getInfoS(sArgs, "uTubeUsername:=", "~±Ç")
                ' An upload needs both a title and a description; it can be set together with a
                ' local transfer, but the re-encode branch checks the local targets first.
                If uTubeTitle <> "" AndAlso uTubeDescription <> "" Then IsUploadYou = True

                ' Passed to ffmpegEncode for the all-options re-encode, so the encoder knows the
                ' output will be moved or uploaded.
                bMediaTransfer = IsLocalDev OrElse IsLocalDir OrElse IsUploadYou

                ' A numeric value becomes an ffmpeg flag, for example "1" gives "-async 1";
                ' anything else is dropped.
                asyncStr = getInfoS(sArgs, "-async:=", "±")
                If Not IsNumeric(asyncStr) Then
                    asyncStr = ""
                Else
                    asyncStr = "-async " & asyncStr
                End If

                ' sArgs is reused from here on: it now holds only the copyts and async flags that
                ' the audio strings append. For example "-copyts" and "" trim to "-copyts".
                sArgs = Trim(copytsStr & " " & asyncStr)

                ' A raw YouTube upload skips probing and encoding entirely and falls through to
                ' the upload of the source file.
                If ActiveJobType <> frameJobType.M_YouTubeRaw_Up Then

                    ' Select Case True takes the first flag that is True; an upload adds nothing
                    ' to the directory list.
                    Select Case True
                        Case IsLocalDev
                            PathStatus.AddToDirectoryList(String.Format("File '{0}' transferred to device: {1} - {2}", sFilename, dirDeviceIDnumber, MtpDeviceName))
                        Case IsLocalDir
                            PathStatus.AddToDirectoryList(diDestPath)
                        Case IsUploadYou
                        Case Else
                            PathStatus.AddToDirectoryList(MovieOutputDir)
                    End Select

                    vBitRateArg = ""
                    vBitRate = drow.Cells.Item("BR(v)").Value.ToString
                    vResolution = drow.Cells.Item("Resolution").Value.ToString
                    vCrop = drow.Cells.Item("CropPadSize").Value.ToString
                    vHiQuality = drow.Cells.Item("Hi-Q").Value.ToString
                    vDeinterlace = drow.Cells.Item("DIL").Value.ToString
                    vPasses = drow.Cells.Item("2-Pass").Value.ToString
                    vAspect = drow.Cells.Item("AR").Value.ToString
                    ' A ratio such as "1.78:1" has a numeric first four characters and becomes
                    ' "1.78"; "16:9" is not numeric at that point and is kept as is.
                    If vAspect.Length >= 4 AndAlso IsNumeric(vAspect.Substring(0, 4)) Then
                        vAspect = vAspect.Replace(":1", "")
                    End If
                    aspectArg = " -aspect " & vAspect & Space(1)
                    vFps = drow.Cells.Item("FPS").Value.ToString
                    fpsArg = String.Format("-r {0}", vFps)

                    startJobType = ActiveJobType
                    vDur = drow.Cells.Item("DUR").Value.ToString
                    ' The duration is rounded through Decimal to one place, for example 123.456
                    ' gives 123.5, and is handed to the probe below.
                    pDur = CDbl(Math.Round(CDec(drow.Cells.Item("ClipDurInSecs").Value), 1))

                    ' "-" means the whole clip; any other value becomes " -t value ", which limits
                    ' the output duration.
                    If vDur = "-" Then
                        vDur = ""
                    Else
                        vDur = " -t " & vDur & Space(1)
                    End If
                    vGop = " -g " & drow.Cells.Item("GOP").Value.ToString & Space(1)
                    aChs = " -ac " & drow.Cells.Item("CHs").Value.ToString & Space(1)
                    aBitRate = " -ab " & drow.Cells.Item("BR(a)").Value.ToString & "k" & Space(1)

                    aCodec = aCodecString(LCase(drow.Cells.Item("Codec").Value.ToString))
                    srcACodec = drow.Cells.Item("Codec").Value.ToString.ToLower

                    aKhz = " -ar " & drow.Cells.Item("KHz").Value.ToString & Space(1)

                    ' The check box text "True" adds macroblock decision mode 2; any other text
                    ' adds nothing.
                    If vHiQuality = "True" Then vHiQuality = "-mbd 2" Else vHiQuality = ""
                    If vDeinterlace = "Off" Then vDeinterlace = ""

                    ' Deinterlace values other than "Off", "On TFF" and "On BFF" are passed on
                    ' unchanged.
                    If vDeinterlace = "On TFF" Then
                        vDeinterlace = " -flags +ilme+ildct -deinterlace -top 1 "
                    End If
                    If vDeinterlace = "On BFF" Then
                        vDeinterlace = " -flags +ilme+ildct -deinterlace -top 0 "
                    End If

                    passNum = ""
                    ' This quoted path serves as the pass-log prefix and is part of the exact
                    ' string that the pass tests in the dispatch compare against.
                    outFileFullpath = addQuotes(Path.Combine(MovieOutputDir, sFilename))

                    If vPasses = "False" Then
                        vPasses = ""
                    End If
                    ' "True" starts a two-pass job at pass 1; the dispatch later switches vPasses
                    ' to pass 2 and loops back.
                    If vPasses = "True" Then
                        vPasses = " -pass 1 -passlogfile " & outFileFullpath & Space(1)
                        passNum = "P1"
                    End If

                    ' "Same Quality" maps to -sameq, and "1:1 Copy" is kept literally so the check
                    ' after the job-type switch can spot it. A number from 2 to 31 is read as a
                    ' quantiser scale and any other number as kbit/s; for example "5" gives
                    ' "-qscale 5" and "800" gives "-b 800k". Other text leaves the argument empty.
                    If vBitRate.Contains("Same Quality") Then
                        vBitRateArg = "-sameq"
                    ElseIf vBitRate.Contains("1:1 Copy") Then
                        vBitRateArg = vBitRate
                    ElseIf IsNumeric(vBitRate) Then
                        If CDbl(vBitRate) >= 2 And CDbl(vBitRate) <= 31 Then
                            vBitRateArg = String.Format("-qscale {0}", vBitRate)
                        Else
                            vBitRateArg = String.Format("-b {0}k", vBitRate)
                        End If
                    End If

                    ' On the first pass the pass-2 bitrate block is skipped.
                    GoTo Cont
' Reached only from the re-encode branches after pass 1, with vPasses already set for pass 2. It
' appends a fixed bitrate to -sameq or -qscale, so "5" becomes "-qscale 5 -b 1000k". A "1:1 Copy"
' or other non-numeric value keeps the argument from pass 1.
Jump:
                    Dim sameQualityRate As String = "-b 9000k"
                    Dim qscaleRate As String = "-b 1000k"
                    If vBitRate.Contains("Same Quality") Then
                        vBitRateArg = String.Format("-sameq {0}", sameQualityRate)
                    Else
                        If IsNumeric(vBitRate) Then
                            If CDbl(vBitRate) >= 2 And CDbl(vBitRate) <= 31 Then
                                vBitRateArg = String.Format("-qscale {0} {1}", vBitRate, qscaleRate)
                            Else
                                vBitRateArg = String.Format("-b {0}k", vBitRate)
                            End If
                        End If
                    End If
' Everything from here to the dispatch runs again for pass 2: the ffmpeg strings are rebuilt and
' the file is probed again.
Cont:
                    ffmpeg_Audio = ""
                    ffmpeg_Video = ""
                    vTarget = ""
                    ' Only the DVD presets and generic MPEG-2 get a -target; the codec-based
                    ' branch further down also reuses vTarget, which is empty there.
                    Select Case startJobType
                        Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full
                            vTarget = "-target ntsc-dvd"
                        Case frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                            vTarget = "-target pal-dvd"
                        Case frameJobType.E_MPEG2
                            vTarget = "-target dvd"
                        Case Else
                    End Select

                    ' The probe runs on the local file, after any download, and supplies the
                    ' stream flags and the source length used for progress.
                    iFrm = New ffmpegInfo(sFullFileName)

                    SrcLengthInSecs = iFrm.pDurationInSec(pDur)

                    ' The source audio codec name is kept only when the file has audio; demux and
                    ' Comskip receive it as their audio format.
                    If iFrm.HasAudio Then
                        outputIFrmAcodec = srcACodec
                    Else
                        outputIFrmAcodec = ""
                    End If

                    Select Case startJobType

                        Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                            ffmpeg_Video = VideoString(vTarget, fpsArg, aspectArg, vGop, vDeinterlace, vHiQuality, vPasses, vBitRateArg, vCrop, vDur, "")
                            ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "
                            ' The DVD project is created only for a single-pass job or on pass 2,
                            ' so a two-pass job describes the final encode once. The standard is
                            ' PAL only when the target is pal-dvd.
                            If passNum = "" OrElse passNum = "P2" Then
                                ' The last argument is the TV standard, "NTSC" or "PAL".
                                PassVideoInfo = New DvdAuthorFw(sFilename, vResolution, vAspect, If(vTarget = "-target pal-dvd", "PAL", "NTSC"))
                            End If

                        Case frameJobType.E_MPEG2
                            ffmpeg_Video = VideoString(vTarget, fpsArg, aspectArg, vGop, vDeinterlace, vHiQuality, vPasses, vBitRateArg, vCrop, vDur, "")
                            ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "

                        ' FLV output leaves out the aspect, GOP, deinterlace and high-quality
                        ' options but keeps two-pass.
                        Case frameJobType.J_FLV, frameJobType.K_YouTube_Up
                            ffmpeg_Video = VideoString("-f flv", fpsArg, "", "", "", "", vPasses, vBitRateArg, vCrop, vDur, "")
                            ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "

                        ' GIF output never uses passes and always drops audio.
                        Case frameJobType.N_GIF     'Animated GIF
                            ffmpeg_Video = VideoString("-pix_fmt rgb24 -loop_output 0 -f gif", fpsArg, "", "", "", "", "", vBitRateArg, vCrop, vDur, "")
                            ffmpeg_Audio = " -an -y "

                        ' For audio-only output the duration limit goes into the audio string, and
                        ' the copyts and async flags are not added.
                        Case frameJobType.O_MP3     'MP3 Audio Only
                            ffmpeg_Video = " -vn "
                            ffmpeg_Audio = String.Format(" -f mp3 -title {0} ", addQuotes(sFilename)) & aCodec & aBitRate & aKhz & aChs & vDur & " -y "

                        Case frameJobType.P_AAC     'AAC Audio Only

                            ffmpeg_Video = " -vn "
                            ffmpeg_Audio = String.Format(" -f aac -title {0} ", addQuotes(sFilename)) & aCodec & aBitRate & aKhz & aChs & vDur & " -y "

                        Case frameJobType.G_SamsungSVI  'SVI Mobile or PSP (note reversed job number sequence)
                            ffmpeg_Video = VideoString(avFormatString(outputFormat), fpsArg, "", "", "", vHiQuality, vPasses, vBitRateArg, vCrop, vDur, outputVcodecStr)
                            ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "

                        ' Uses the same arguments as the SVI branch: the container comes from
                        ' avFormatString and the codec is set explicitly.
                        Case frameJobType.F_MPEG4, frameJobType.L_YouTube18_Up
                            ffmpeg_Video = VideoString(avFormatString(outputFormat), fpsArg, "", "", "", vHiQuality, vPasses, vBitRateArg, vCrop, vDur, outputVcodecStr)
                            ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "

                        ' Demux and the ad scan need only the source audio format; the ffmpeg strings stay empty.
                        Case frameJobType.Q_Demutiplex, frameJobType.R_AdScan  'Only Demux (Return original clip format file AudioOnly file.)
                            outputIFrmAcodec = iFrm.GetAudioFormat(True).ToLower

                        ' Other job types are chosen by the codec text; a codec matching none of
                        ' the three leaves both strings empty.
                        Case Else
                            If outputVcodecStr.Contains("mpeg2video") Then
                                ffmpeg_Video = VideoString(vTarget, fpsArg, aspectArg, vGop, vDeinterlace, vHiQuality, vPasses, vBitRateArg, vCrop, vDur, "")
                                ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "
                            ElseIf outputVcodecStr.Contains("mpeg1video") Then
                                ffmpeg_Video = VideoString(vTarget, fpsArg, aspectArg, vGop, vDeinterlace, vHiQuality, vPasses, vBitRateArg, vCrop, vDur, "")
                                ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "
                            ElseIf outputVcodecStr.Contains("mpeg4") Then
                                ffmpeg_Video = VideoString(avFormatString(outputFormat), fpsArg, "", "", "", vHiQuality, vPasses, vBitRateArg, vCrop, vDur, outputVcodecStr)
                                ffmpeg_Audio = aCodec & aBitRate & aKhz & aChs & sArgs & " -y "
                            End If

                    End Select

                    ' A "1:1 Copy" bitrate reaches the video string through vBitRateArg, and the
                    ' whole video string is replaced with a stream copy under the DVD target.
                    If ffmpeg_Video.Contains("1:1 Copy") Then
                        ffmpeg_Video = String.Format(" {0} -vcodec copy ", "-target dvd")
                    End If
                    If ffmpeg_Audio.Contains("1:1 Copy") Then
                        ffmpeg_Audio = " -acodec copy -y "
                    End If

                    Dim ffmpeg_AvArgs As String = ""

                    ' Only the streams the probe found are kept; a file with neither leaves the
                    ' arguments empty.
                    If iFrm.HasAudioAndVideo Then
                        ffmpeg_AvArgs = ffmpeg_Video & ffmpeg_Audio
                    ElseIf iFrm.HasVideo Then
                        ffmpeg_AvArgs = ffmpeg_Video & " -an "
                    ElseIf iFrm.HasAudio Then
                        ffmpeg_AvArgs = " -vn " & ffmpeg_Audio
                    End If

                    'Initialize progression to 0% reporting in the status bar
                    DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), drow, passNum)

                    'Start processing the file, send the first pass to be analyzed for the Dvd creation project.
                    If Not File.Exists(sFullFileName) Then Throw New FileNotFoundException

                    ' GetJobType turns the row and the job type into a JobEnct code; each branch
                    ' ends with Continue For or a jump, so the code after this If runs only for
                    ' raw uploads.
                    Select Case GetJobType(drow, startJobType)
                        Case JobEnct.A_No_Processing    '(0) None, Default
                            Continue For

                        ' Demux accepts only DemuxFileTypes. RTrim removes the trailing space of
                        ' the " -t value " form before it is passed on.
                        Case JobEnct.B_DemuxOnly        '(1)
                            If FileTypeOk(sFullFileName, DemuxFileTypes) Then
                                MakeSubDir(sFilename, False)
                                runDemux(sFullFileName, outputIFrmAcodec, RTrim(vDur))
                                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), "Demux", drow)
                                Continue For
                            Else
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), "Demux", drow)
                                Continue For
                            End If

                        Case JobEnct.C_Comskip_Only, JobEnct.D_Comskip_Demux     '(2), (3)
                            Dim saveAppend = appendStr
                            ' appendStr is blanked only around the Comskip run and restored before
                            ' demux, also when the file type is refused or the run throws.
                            appendStr = ""
                            If FileTypeOk(sFullFileName, ComskipFileTypes) Then
                                MakeSubDir(sFilename, False)
                                ' The Cuttermaran project names the audio the demux below writes.
                                Try
                                    runComSkip(sFullFileName, outputIFrmAcodec)
                                Finally
                                    appendStr = saveAppend
                                End Try

                                'AutoDemux under Comskip option
                                runDemux(sFullFileName, outputIFrmAcodec, "")

                                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), "Comskip", drow)
                                Continue For
                            Else
                                appendStr = saveAppend
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), "Comskip", drow)
                                Continue For
                            End If

                        ' Unlike the other re-encode branches, this one keeps the file name that
                        ' ffmpegEncode returns, because the transfer and upload steps need it.
                        Case JobEnct.E_ReEncodeAllOptions
                            If Not FileTypeOk(sFullFileName, srcFileTypes) Then
                                GoTo ReEncodedError
                            End If
                            'This is the main code module that's called for completely Re-encoding the file given the selected options.
                            NewFilename = ffmpegEncode(ffmpeg_AvArgs, sFullFileName, sFilename, bMediaTransfer, outputFormat)


                            ' The test matches only the exact pass-1 string; after the switch to
                            ' pass 2 it fails, so the second time through continues to the
                            ' transfer. SecondPass is set here for the helpers and is not reset in
                            ' this method.
                            If vPasses = " -pass 1 -passlogfile " & outFileFullpath & Space(1) Then
                                vPasses = " -pass 2 -passlogfile " & outFileFullpath & Space(1)
                                SecondPass = True
                                passNum = "P2"
                                GoTo Jump
                            End If

                            ' The job folder and its parent project folder are passed to
                            ' JobDirCleanUp after the file has been moved or uploaded.
                            PathInfo = New DirectoryInfo(MovieOutputDir)
                            parentDir = PathInfo.Parent

                            If IsLocalDir Then
                                WpdMscMove(NewFilename, System.IO.Path.Combine(diDestPath, System.IO.Path.GetFileName(NewFilename)))
                                JobDirCleanUp(PathInfo, parentDir)

                            ElseIf IsLocalDev Then
                                ' The device ID was checked as numeric earlier, so CInt takes the
                                ' text as it stands; the file name is quoted for the transfer.
                                WpdMtpMove(addQuotes(NewFilename), CInt(dirDeviceIDnumber), dirDevicePath)
                                JobDirCleanUp(PathInfo, parentDir)

                            ElseIf IsUploadYou Then
                                ' The jump skips the reset of PathInfo and parentDir, so the
                                ' upload step still cleans up the job folders.
                                GoTo ReEncodeUpload
                            End If
                            GoTo ReEncodeDone

                        ' Encodes without a media transfer, then demuxes the result, which is
                        ' expected at MovieOutputDir\Filename.mpg.
                        Case JobEnct.F_ReEncodeNoCombo
                            If Not FileTypeOk(sFullFileName, srcFileTypes) Then
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), "Re-encode/Demux", drow)
                                Continue For
                            End If
                            ffmpegEncode(ffmpeg_AvArgs, sFullFileName, sFilename, False, "")

                            If vPasses = " -pass 1 -passlogfile " & outFileFullpath & Space(1) Then
                                vPasses = " -pass 2 -passlogfile " & outFileFullpath & Space(1)
                                SecondPass = True
                                passNum = "P2"
                                GoTo Jump
                            End If
                            DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), drow, "")

                            'Then reinvoke Demux without Preencoding option chosen
                            Dim reencoded As String = Path.Combine(MovieOutputDir, Methods.changeFileNameExt(sFilename, ".mpg"))
                            runDemux(reencoded, outputIFrmAcodec, "")
                            DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), "Re-encode/Demux", drow)
                            Continue For

                        ' Comskip here runs on the re-encoded .mpg with the source codec name,
                        ' then demux follows; appendStr is left as it is in this branch.
                        Case JobEnct.G_ReEncodeComskipOnly, JobEnct.H_ReEncodeComskip_Demux    '(6), (7)
                            If Not FileTypeOk(sFullFileName, srcFileTypes) Then
                                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), "Re-encode/Comskip", drow)
                                Continue For
                            End If

                            ffmpegEncode(ffmpeg_AvArgs, sFullFileName, sFilename, False, "")
                            If vPasses = " -pass 1 -passlogfile " & outFileFullpath & Space(1) Then
                                vPasses = " -pass 2 -passlogfile " & outFileFullpath & Space(1)
                                SecondPass = True
                                passNum = "P2"
                                GoTo Jump
                            End If
                            Dim reencoded As String = Path.Combine(MovieOutputDir, Methods.changeFileNameExt(sFilename, ".mpg"))
                            DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), drow, "")

                            runComSkip(reencoded, srcACodec)

                            runDemux(reencoded, outputIFrmAcodec, "")
                            DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), "Re-encode/Comskip", drow)
                            Continue For

                        ' An unknown code skips the row without writing a status.
                        Case Else
                            Continue For
                    End Select
                End If

                ' Only raw uploads get here: the source file is uploaded as is, and with no job
                ' folders set, no cleanup follows.
                NewFilename = sFullFileName
                PathInfo = Nothing
                parentDir = Nothing
ReEncodeUpload:
                ' If the uploader is not authorized, nothing is uploaded, but the row is still
                ' marked OK at ReEncodeDone.
                Dim up As New Uploader(uTubeTitle, uTubeDescription, uTubeCategory, uTubeKeywords, NewFilename, uTubeUsername, Me)

                If up.IsAuthorized Then
                    ' The handlers are attached before StartUpload; the synchronous mode keeps
                    ' this loop on the row until the upload ends.
                    AddHandler up.OnProgress, AddressOf UploadProgress
                    AddHandler up.OnUploadDone, AddressOf UploadDone
                    AddHandler up.OnRetrieveURl, AddressOf GetUrl
                    AddHandler up.OnCleanup, AddressOf CleanHouse

                    DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), drow, "")
                    lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), "U")
                    up.StartUpload(Uploader.StartMode.Synchronous)

                    ' flag is False only when both folders are Nothing, which is the raw-upload
                    ' case.
                    Dim flag As Boolean = Not (IsNothing(PathInfo) And IsNothing(parentDir))
                    If flag Then JobDirCleanUp(PathInfo, parentDir)
                End If

' Shared end point for successful re-encodes and uploads: it resets progress, marks the row OK and
' moves on to the next row.
ReEncodeDone:
                DG1.Invoke(New prgStatus_Invoker(AddressOf prgStatus), drow, "")
                DG1.Invoke(New DG_CommentsOK_Invoker(AddressOf DG_CommentsOK), "Re-encode", drow)
                Continue For
' Reached only when the all-options re-encode refuses the file type; control then leaves the Try
' and the loop continues.
ReEncodedError:
                DG1.Invoke(New DG_CommentsNG_Invoker(AddressOf DG_CommentsNG), "Re-encode", drow)

            Catch ex As Exception
                ' For the listed exception types, their own message is shown on the row. Any other
                ' error shows generic text, or its real message when the user has stopped
                ' processing. Nothing is shown once the grid's handle is gone.
                If TypeOf ex Is UnauthorizedAccessException OrElse _
                   TypeOf ex Is System.IO.FileNotFoundException OrElse _
                   TypeOf ex Is ffmpegOptionsException OrElse _
                   TypeOf ex Is System.IO.IOException OrElse _
                   TypeOf ex Is System.InvalidOperationException OrElse _
                   TypeOf ex Is System.ArgumentException OrElse _
                   TypeOf ex Is Uploader.UploadException OrElse _
                   TypeOf ex Is System.Net.WebException Then

                    If Not DG1 Is Nothing AndAlso DG1.IsHandleCreated Then
                        DG1.Invoke(New DG_ErrorInvoker(AddressOf DG_Error), ex.Message, drow)
                    End If

                Else
                    Dim err_msg As String
                    If processStoppedByUser Then
                        err_msg = ex.Message
                    Else
                        err_msg = "Job Error Occurred"
                    End If

                    If Not DG1 Is Nothing AndAlso DG1.IsHandleCreated Then
                        DG1.Invoke(New DG_ErrorInvoker(AddressOf DG_Error), err_msg, drow)
                    End If
                End If
            End Try

        Next

    End Sub

    'Reporting from backgroundWorks requires all UI updates to be invoked
    Private Delegate Sub MscCopyUpdate_Invoker(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Double, ByVal span As Double, ByVal SrcFileLength As Long)
    ''' <summary>
    ''' The Invoke calls above use these delegates to run the grid and label updates on the UI
    ''' thread; prgStatus receives "", "P1" or "P2" as the pass label.
    ''' </summary>
    Private Delegate Sub prgStatus_Invoker(ByVal dr As DataGridViewRow, ByVal passNum As String)
    Private Delegate Sub LocalMediaInfo_Invoker(ByVal filename As String, ByVal cinfo As ffmpegInfo)
    Private Delegate Sub RemoteMediaInfo_Invoker()
    Private Delegate Sub DG_CommentsOK_Invoker(ByVal process As String, ByVal dgvRow As DataGridViewRow)
    Private Delegate Sub DG_CommentsNG_Invoker(ByVal process As String, ByVal dgvRow As DataGridViewRow)
    Private Delegate Sub DG_ErrorInvoker(ByVal inMsg As String, ByVal dgvRow As DataGridViewRow)
    ''' <summary>
    ''' Returns the user's DialogResult, so a worker thread can ask a question and wait for the
    ''' answer from the UI thread.
    ''' </summary>
    Private Delegate Function DeleteMessageBox_Invoker(ByVal userMsg As String) As DialogResult
    Private Delegate Sub DownloadSync_Invoker(ByVal e As FileDownloader.DownloadEventsArgs)
    Private Delegate Sub GetMediaInfo_Invoker(ByVal filename As String, ByRef threadId As Integer)
    Private Delegate Sub UpdateConsoleTitle_Invoker(ByVal si As ProcessStartInfo, ByVal ProcessName As String)
    Private Delegate Sub dnldUpdate_Invoker(ByVal displayName As String, ByVal LinkOrFullpath As String, ByVal ProcessPath As String, ByVal FileSize As String)
    Private Delegate Sub errorThrown_Invoker()
    Private Delegate Sub process_Change_Invoker(ByVal str As String)
    Private Delegate Sub projectSelector_Invoker(ByVal dr As ToolStripMenuItem)
    Private Delegate Sub wpdCopyWait_Invoker(ByVal filename As String, ByVal EndCmd As Boolean, ByVal PID As Integer)
#End Region

End Class
End Namespace
