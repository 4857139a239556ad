' Fills the form's audio, codec, channel, sampling and resolution combo boxes with fixed value
' lists, one set per output format, always going through setLimit so that old items are replaced.
' It also wraps form controls in small properties and runs the start-up sequence in
' Configure_Load. It handles drag and drop of media and project (.kdp) files, and keeps two
' five-item most-recently-used path lists and a list of file types to delete. Those lists are
' stored in My.Settings as "Key{n}:=value±" strings and read back with getInfo/getInfoS. It also
' checks the output directory before use.
#Region " Imports "

Imports System.IO
Imports System.Resources
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
Imports System.ComponentModel
Imports Encode_It.Modules
Imports System.Xml.XPath


#End Region

Namespace Encode_It
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region " Audio - AAC "

    ''' <summary>
    ''' "1:1 Copy" comes first, then numeric bitrates; the integers become strings through implicit
    ''' conversion when the String array is built, so 24 is stored as "24".
    ''' </summary>
    Private Function aac_AudioBitrates() As String()
        Return New String() {"1:1 Copy", 24, 32, 48, 56, 64, 96, 112, 128, 160, 192, 224, 256}
    End Function

    Private Function aac_AudioCodec() As String()
        Return New String() {"AAC"}
    End Function

    ''' <summary>
    ''' Channel counts 1 and 2 are converted to the strings "1" and "2" in the same way.
    ''' </summary>
    Private Function AAC_CHs() As String()
        Return New String() {1, 2}
    End Function

    ''' <summary>
    ''' Replaces the items of all four audio combos and the resolution combo, so anything a previous
    ''' format had put in them is dropped.
    ''' </summary>
    Private Sub SetAAC_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, aac_AudioBitrates)
            setLimit(.cmbAudioCodec, aac_AudioCodec)
            setLimit(.cmbCHs, AAC_CHs)
            setLimit(.cmbSamplingFreq, aac_SamplingFreqs)
            setLimit(cmbResolution, CustomResolution)
            '############################
        End With
    End Sub

    ''' <summary>
    ''' Clearing the items also drops the combo's current selection, so a caller must pick a new
    ''' item after filling it.
    ''' </summary>
    Private Sub setLimit(ByVal cBox As ComboBox, ByVal items() As String)
        With cBox.Items
            .Clear()
            .AddRange(items)
        End With
    End Sub
#End Region

#Region " Preset Lists "
    ' The NTSC and PAL lists line up item for item, so cmbStandard can swap one for the other.
    Private Function NTSC_Resolutions() As String()
        ' Entries use the "W x H" form with spaces, the same form ResolutionToString gives when
        ' TrimSpaces is False.
        Return New String() {"720 x 480", "704 x 480", "352 x 480", "352 x 240"}
    End Function

    Private Function PAL_Resolutions() As String()
        Return New String() {"720 x 576", "704 x 576", "352 x 576", "352 x 288"}
    End Function

    ''' <summary>
    ''' The first two entries come from MyConst, and the fixed sizes follow them in ascending order.
    ''' </summary>
    Private Function CustomResolution() As String()
        Return New String() {MyConst.CustomStr, MyConst.ResNoChange, "176 x 144", "320 x 240", "352 x 288", _
                             "640 x 480", "720 x 480", "720 x 576", "1280 x 720", "1920 x 1080"}
    End Function

    Private Function aac_SamplingFreqs() As String()
        Return New String() {"22050", "32000", "44100", "48000"}
    End Function

    ''' <summary>
    ''' Unlike the other Set... methods, this one leaves cmbResolution as it is, and it offers 48000
    ''' as the only sampling frequency.
    ''' </summary>
    Private Sub setDvdAudioComboBoxItems()
        setLimit(cmbAudioBitrate, New String() {"1:1 Copy", 128, 192, 224, 256, 384, 448})
        setLimit(cmbAudioCodec, New String() {"AC3", "MP2"})
        setLimit(cmbCHs, New String() {2, 6})
        setLimit(cmbSamplingFreq, New String() {"48000"})
    End Sub

    Private Sub SetMPEG2_AV_ComboBoxItems()
        ' The codecs are listed with MP2 before AC3, the reverse of the order in
        ' setDvdAudioComboBoxItems.
        setLimit(cmbAudioBitrate, New String() {"1:1 Copy", 64, 96, 128, 160, 192, 224, 256, 320, 384})
        setLimit(cmbAudioCodec, New String() {"MP2", "AC3"})
        setLimit(cmbCHs, New String() {1, 2, 6})
        setLimit(cmbSamplingFreq, New String() {"32000", "44100", "48000"})
        setLimit(cmbResolution, CustomResolution)
    End Sub

    Private Sub SetMPEG4_AV_ComboBoxItems()
        ' Reuses the AAC bitrate, channel and sampling lists, so MP3 and AC3 are offered with
        ' those same values.
        setLimit(cmbAudioBitrate, aac_AudioBitrates)
        setLimit(cmbAudioCodec, New String() {"AAC", "MP3", "AC3"})
        setLimit(cmbCHs, AAC_CHs)
        setLimit(cmbSamplingFreq, aac_SamplingFreqs)
        setLimit(cmbResolution, CustomResolution)
    End Sub

    Private Sub setFlv_AV_ComboBoxItems()
        setLimit(cmbAudioBitrate, New String() {"1:1 Copy", 32, 48, 56, 64, 96, 128})
        setLimit(cmbAudioCodec, New String() {"MP3"})
        setLimit(cmbCHs, New String() {1, 2})
        setLimit(cmbSamplingFreq, New String() {"11025", "22050", "44100"})
        setLimit(cmbResolution, CustomResolution)
    End Sub

    Private Sub SetMP3_ComboBoxItems()
        setLimit(cmbAudioBitrate, New String() {"1:1 Copy", 32, 64, 96, 128, 160, 192, 256, 320})
        setLimit(cmbAudioCodec, New String() {"MP3"})
        setLimit(cmbCHs, New String() {1, 2})
        setLimit(cmbSamplingFreq, New String() {"22050", "32000", "44100", "48000"})
        setLimit(cmbResolution, CustomResolution)
    End Sub

    Private Sub setSamsung_AV_ComboBoxItems()
        setLimit(cmbAudioBitrate, New String() {"1:1 Copy", 64, 96, 128})
        setLimit(cmbAudioCodec, New String() {"MP3"})
        setLimit(cmbCHs, New String() {1, 2})
        setLimit(cmbSamplingFreq, New String() {"44100"})
        ' Only two fixed sizes are offered here, with neither of the CustomResolution entries.
        setLimit(cmbResolution, New String() {"320 x 240", "176 x 144"})
    End Sub
#End Region

#Region " Daily Use Properties "

    Private Property ActivePreset() As String
        Get
            ' Reading requires a selected preset; with none, SelectedItem is Nothing and ToString
            ' throws.
            Return cmbPresets.SelectedItem.ToString
        End Get
        Set(ByVal value As String)
            ' A name that is not listed leaves the selection as it was.
            If cmbPresets.Items.Contains(value) Then cmbPresets.SelectedItem = value
        End Set
    End Property

    Private Property ActivePresetIndex() As frameJobType
        Get
            ' The index is converted to frameJobType by its number, so the order of items in
            ' cmbPresets must match the enum values.
            Return cmbPresets.SelectedIndex
        End Get
        Set(ByVal value As frameJobType)
            cmbPresets.SelectedIndex = value
        End Set
    End Property

    Private WriteOnly Property CustResEnabled() As Boolean
        Set(ByVal value As Boolean)
            ' Both custom size boxes are switched together, so neither one is editable without the
            ' other.
            txtCustWidth.Enabled = value
            txtCustHeight.Enabled = value
        End Set
    End Property
    Private Property Resolution() As Size
        Get
            Dim sizeNum As Size

            ' If either box holds non-numeric text, the result is 0 x 0 rather than an error.
            If IsNumeric(txtCustWidth.Text) = False OrElse IsNumeric(txtCustHeight.Text) = False Then

                Return New Size(0, 0)
            Else

                ' The text is converted implicitly to Integer; for example "640" and "480" give
                ' Size(640, 480).
                sizeNum = New Size(txtCustWidth.Text, txtCustHeight.Text)

                Return sizeNum
            End If
        End Get
        Set(ByVal value As Size)
            txtCustWidth.Text = value.Width
            txtCustHeight.Text = value.Height
        End Set
    End Property
    Private ReadOnly Property ResolutionToString(Optional ByVal TrimSpaces As Boolean = False) As String
        Get
            ' For a 640 x 480 size, TrimSpaces gives "640x480" and the default gives "640 x 480".
            ' Each reference to Resolution reads the text boxes again.
            If TrimSpaces Then
                Return Resolution.Width & "x" & Resolution.Height
            Else
                Return Resolution.Width & " x " & Resolution.Height
            End If
        End Get
    End Property

    Private ReadOnly Property DevID() As Integer
        Get
            ' This is the raw index, and DeviceSelected treats index 0 as no device.
            Return cmbDeviceList.SelectedIndex
        End Get
    End Property

    Private ReadOnly Property DeviceSelected() As Boolean
        Get
            ' An index below 1 or a Nothing item means no device is selected.
            If cmbDeviceList.SelectedIndex < 1 OrElse cmbDeviceList.SelectedItem Is Nothing OrElse (cmbDeviceList.SelectedItem.ToString = "" AndAlso cmbDeviceList.SelectedItem.ToString = "<Select Device>") Then

                Return False
            Else

                Return True
            End If
        End Get
    End Property

    Private ReadOnly Property GetOutputDir() As String
        Get
            ' This is the default output folder, a subfolder of the user's Personal folder, used
            ' when no output MRU is stored.
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Kiss Videos"
        End Get
    End Property

    Private ReadOnly Property GetSrcDir()
        Get
            ' This is the default source folder, used when no source MRU is stored.
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End Get
    End Property

#End Region

#Region " Main Form and Tabs Events "

    Private Sub tabCtrlSettings_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabCtrlSettings.Selected

        ' The first time the second video tab opens, the crop and pad groups are synced with their
        ' check boxes. The tPageB_NotShown flag makes sure this happens only once.
        If e.TabPage.Equals(tpaVideoB) Then

            If tPageB_NotShown Then
                grpCrop.Enabled = chkCrop.Checked
                grpPad.Enabled = chkPad.Checked

                SetEachCtrlState(New Control() {btnShowCropPad}, MainFrm.State.Disable)

                tPageB_NotShown = False
            End If

        End If
        '############################
    End Sub

    Private Sub Configure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The window size is set before anything else is laid out, because lstFileNames_Setup
        ' later places its control relative to cmbSrcPath.
        Me.Size = New Size(800, 600)

        ' Every switch is read in one place, before the presets and the columns are set up.
        CommandLineAnalyzer()

        ' CancelAsync on the worker throws unless cancellation support is turned on, so it has to
        ' be enabled before any job can be stopped.
        runJobsBGW.WorkerSupportsCancellation = True

        tsMnuAbout.Text = "About " & My.Application.Info.ProductName

        ' The hidden column list is copied from the settings before the presets and project are
        ' set up.
        MyConst.hiddenColsStr = My.Settings.sHiddenCols

        ' A project's title names the active preset, so the presets are read first.
        SetupPresets()
        AddNewProject(ProjectType.FirstInstance)

        ' If no project was loaded, for example because the arguments held no .kdp file, a
        ' KissProject is constructed here.
        If IsNothing(DG1) Then

            Dim tempDG1 As KissProject = New KissProject
        End If

        ScrollTabs()
        lstFileNames_Setup()
        setupMainFrmCtrls()

        getDelFileTypesAndDesc()
        SetupSourceAndOutputDir()
        ' The handler is called directly with Nothing event args so the list's initial selection
        ' state is applied once the lists are filled.
        lstFileNames_ItemSelectionChanged(sender, Nothing)

        '############################
    End Sub

    Private Sub MakeSetupVersion()
        FileAssocationTsmi.Visible = False

    End Sub

    ''' <summary>
    ''' ProjectType picks the source of the project: a blank one, the command line, or a dropped
    ''' file passed in CommanLineArgs.
    ''' </summary>
    Private Sub AddNewProject(ByVal NewProjectType As ProjectType, Optional ByVal CommanLineArgs As String = "")
        Select Case NewProjectType
            Case ProjectType.UserAddNew
                Dim ClearDG As KissProject = New KissProject

            Case ProjectType.FirstInstance
                If My.Application.CommandLineArgs.Count <= 0 Then
                    Dim FirstInstanceDG As KissProject = New KissProject

                Else
                    ' Only arguments that name an existing file ending in lower-case ".kdp" are
                    ' loaded; other arguments are skipped here. Because EndsWith is
                    ' case-sensitive, "a.KDP" is not matched.
                    For Each cmdLine As String In My.Application.CommandLineArgs
                        If IO.File.Exists(cmdLine) And cmdLine.EndsWith(".kdp") Then
                            Dim LoadProjectDG1 As KissProject = New KissProject(cmdLine)

                        End If

                    Next

                End If

            Case ProjectType.AddNewMultiInstance_DragDrop
                Dim AddNewMultiInstanceProjectToDG1 As KissProject = New KissProject(CommanLineArgs)

        End Select
    End Sub

    Private Sub MainFrm_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only the first dropped path decides the effect. The accepted types are the source types
        ' plus ".kdp", so a drop of movie.avi plus a text file shows Copy if movie.avi comes
        ' first.
        Dim obj() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim validFileTypes As New ArrayList

        validFileTypes.AddRange((srcFileTypes))
        validFileTypes.Add(".kdp")
        Dim validFileTypesArray() As String = CType(validFileTypes.ToArray(GetType(String)), String())

        ' GetDataPresent is tested first, so obj is not used when the drag carries no file list.
        If (e.Data.GetDataPresent(DataFormats.FileDrop) AndAlso FileTypeOk(obj.GetValue(0).ToString, validFileTypesArray)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

        '############################
    End Sub

    Private Sub MainFrm_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        Dim newItemsAdded As Boolean = True
        ' Every dropped path is handled separately; project files and media files can arrive in
        ' the same drop.
        Dim files As New List(Of String)(CType(e.Data.GetData(DataFormats.FileDrop), String()))
        Dim validFileTypes As New ArrayList(srcFileTypes)
        Dim validKdpFileType() As String = {".kdp"}

        Dim validAllFileTypes As New ArrayList(validFileTypes)
        validAllFileTypes.AddRange(validKdpFileType)

        Dim validFileTypesArray() As String = CType(validAllFileTypes.ToArray(GetType(String)), String())

        For Each file As String In files

            If FileTypeOk(file, validKdpFileType) Then
                If ".kdp".Length = 4 Then
                    ' This additionally requires the path's last four characters to be exactly
                    ' ".kdp" in lower case before a project is created.
                    Dim right4OfCarcter As String = VB.Right(file, 4)

                    If right4OfCarcter = ".kdp" Then
                        Call AddNewProject(ProjectType.AddNewMultiInstance_DragDrop, file)
                    End If
                End If
            ElseIf FileTypeOk(file, CType(validFileTypes.ToArray(GetType(String)), String())) Then

                ' With no project file in the drop, each media file is added to the project that
                ' is currently active.
                If ContainsKdpFile(files) = False Then

                    ItemsAdder(Path.GetFileName(file), file)


                ElseIf ContainsKdpFile(files) = newItemsAdded Then
                    ' When the drop also holds a project file, media files go to the first project
                    ' in the menu. The active item is saved so it can be re-selected after the
                    ' file is added.
                    Dim TsmiDG1 As ToolStripMenuItem = CType(tsmiProjects.DropDownItems(0), ToolStripMenuItem)
                    Dim TsmiActivePrjTsmi As ToolStripMenuItem = MyConst.ActivePrjTsmi

                    projectItemClicked(TsmiDG1, Nothing)

                    ItemsAdder(Path.GetFileName(file), file)

                    projectItemClicked(TsmiActivePrjTsmi, Nothing)

                End If
            End If

        Next

        ' EndWait is called once, after all paths have been handled.
        EndWait(Nothing)

        '############################
    End Sub

    ''' <summary>
    ''' A single lower-case ".kdp" path anywhere in the list makes this True. The caller runs it
    ''' again for each media file.
    ''' </summary>
    Private Function ContainsKdpFile(ByVal files As List(Of String)) As Boolean
        For Each f As String In files
            If f.EndsWith(".kdp") Then Return True
        Next
        Return False
    End Function

    Private Sub lstFileNames_Setup()
        ' The list view is created at run time, so the designer holds no instance of it.
        lstFileNames = New MyListView

        With lstFileNames
            ' The top is placed below cmbSrcPath plus both margins; for example, Bottom 50 with
            ' margins of 3 and 3 gives 56.
            .Location = New Point(cmbSrcPath.Left, cmbSrcPath.Bottom + cmbSrcPath.Margin.Bottom + lstFileNames.Margin.Top)
            .Size = New Size(220, 150)
            .Columns.Add("", .Width - 4, HorizontalAlignment.Left)
            .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

            grpBox1.Controls.Add(lstFileNames)

            .ForeColor = Color.Black

            AddHandler .MouseDown, AddressOf lstFileNames_MouseDown
            AddHandler .ItemSelectionChanged, AddressOf lstFileNames_ItemSelectionChanged

            ' A double-click adds the item, and key presses share the DG1_KeyDown handler.
            AddHandler .DoubleClick, AddressOf DG_AddItem
            AddHandler .KeyDown, AddressOf DG1_KeyDown
            ' One, several or no selected items set the context menu and the Info controls.
            AddHandler .OnOneItemSelected, AddressOf LstFileNames_OneItemSelected
            AddHandler .OnMutipleItemsSelected, AddressOf LstFileNames_MutipleItemsSelected
            AddHandler .OnNoItemsSelected, AddressOf LstFileNames_NoItemsSelected
        End With
        '############################
        '############################
    End Sub

    Private Sub SaveFileChecked()
        ' The setting holds entries such as "Checked0:=True±". Each stored flag is swapped for the
        ' value in postDeleteFilesChecked at the same index.
        Dim delFileList As String = My.Settings.DeleteFileTypes
        Dim varChckd As Boolean

        For bytChckd As Byte = 0 To postDeleteFilesChecked.Count - 1
            varChckd = getInfo(delFileList, "Checked" & bytChckd & ":=", "±")
            ' Replace only hits when the stored text equals the Boolean's string form, so
            ' "Checked0:=True±" becomes "Checked0:=False±" when the flag is cleared.
            delFileList = delFileList.Replace("Checked" & bytChckd & ":=" & varChckd & "±", "Checked" & bytChckd & ":=" & postDeleteFilesChecked(bytChckd) & "±")
        Next

        My.Settings.DeleteFileTypes = delFileList
        '############################
    End Sub

    Private Sub getDelFileTypesAndDesc()
        ' Entries are read as n = 0, 1, 2 ... until "Type{n}" holds "EndMark", with at most 256
        ' entries.
        Dim delFileList As String = My.Settings.DeleteFileTypes
        Dim varType, Desc As String, varChckd As Boolean

        For bytType As Byte = 0 To 255
            varType = getInfo(delFileList, "Type" & bytType & ":=", "±")
            If varType = "EndMark" Then
                Exit For
            End If
            Desc = getInfo(delFileList, "Desc" & bytType & ":=", "±")
            varChckd = getInfo(delFileList, "Checked" & bytType & ":=", "±")
            ' The three lists grow in step, so one index refers to the same type, description and
            ' flag; SaveFileChecked depends on this. The lists are never cleared here, so calling
            ' this again would append duplicates.
            postDeleteFiles.Add(varType)
            postDeleteFilesDesc.Add(Desc)
            postDeleteFilesChecked.Add(varChckd)
        Next
        '############################
    End Sub

    Private Sub cmbSrcPath_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSrcPath.SelectionChangeCommitted

        ' The old file's details are cleared before the list is refilled from the newly committed
        ' path.
        ClearInfo()                                                                         'Clear Infos
        FillList(cmbSrcPath.SelectedItem.ToString)                                'Add items from new path to list
        '############################
    End Sub

    Private Sub ClearInfo()
        ' All eight Info labels are blanked, covering both the video and the audio details.
        Dim lblStrtIntervals() As Label = New Label() {lblVideoFormat, lblVideoSize, lblVideoLength, lblVideoBitrate, _
                                                       lblAudioFormat, lblAudioCHs, lblAudioLength, lblAudioBitrate}

        For Each ctrl As Label In lblStrtIntervals
            ctrl.Text = ""
        Next
        '############################
        '############################
    End Sub

    Private Sub AddOutSrcItem(ByVal cmbControl As ComboBox, Optional ByVal NewItemSelected As String = "")
        ' The skip flag is read from cmbSrcPath whichever combo is passed, so while it is set
        ' neither list is reordered.
        If cmbSrcPath.Tag = "SkipFlipComboBoxItems" Then
            Exit Sub
        End If

        ' With no explicit item, the text typed into the combo is used.
        If NewItemSelected = "" Then NewItemSelected = cmbControl.Text
        Dim lastIndex As Integer = cmbControl.Items.Count - 1
        Dim lInArray As Boolean = IsInArrayLst(NewItemSelected, New ArrayList(cmbControl.Items))

        If Not lInArray Then

            ' The list is capped at five items. Example: with A,B,C,D,E (lastIndex = 4) and new F, E
            ' is dropped and the list becomes F,A,B,C,D.
            Select Case lastIndex
                Case Is <= -1
                    cmbControl.Items.Add(NewItemSelected)

                Case 0 To 3
                    cmbControl.Items.Insert(0, NewItemSelected)

                Case 4
                    cmbControl.Items.RemoveAt(4)
                    cmbControl.Items.Insert(0, NewItemSelected)

            End Select
        Else
            ' An item already in the list moves to the front; for example, A,B,C with B gives
            ' B,A,C.
            cmbControl.Items.Remove(NewItemSelected)
            cmbControl.Items.Insert(0, NewItemSelected)
        End If

        ' Selection is set last so it follows the item to its new position. Mono leaves the text
        ' as it was when the index stays the same, so the text is set too.
        cmbControl.SelectedItem = NewItemSelected
        cmbControl.Text = NewItemSelected
        '############################
        '############################
    End Sub

    Private Sub saveMruList()
        ' Each path is written as "Item{n}:=path±" followed by a line break, so it can be read
        ' back with getInfoS.
        Dim MRUcount As Integer = cmbSrcPath.Items.Count - 1         'Count how many item to be saved.
        Dim tmpSrc As String = ""
        Dim nextItem As String
        My.Settings.SrcMRU = ""

        ' With an empty source list this returns before the output list is written, so OutputMru
        ' keeps its earlier value.
        If MRUcount <= -1 Then Exit Sub

        For byt As Byte = 0 To MRUcount
            nextItem = cmbSrcPath.Items(byt).ToString
            tmpSrc = tmpSrc & "Item" & byt & ":=" & nextItem & "±" & vbCrLf
        Next

        My.Settings.SrcMRU = tmpSrc

        ' The output list is written in the same form after SrcMRU is done.
        MRUcount = cmbOutputPath.Items.Count - 1
        My.Settings.OutputMru = ""
        tmpSrc = ""

        If MRUcount <= -1 Then Exit Sub

        For byt As Byte = 0 To MRUcount
            nextItem = cmbOutputPath.Items(byt).ToString
            tmpSrc = tmpSrc & "Item" & byt & ":=" & nextItem & "±" & vbCrLf
        Next

        My.Settings.OutputMru = tmpSrc
    End Sub

    Private Function GetMruList(ByVal ComboBoxControl As ComboBox) As String()

        Dim tmpList As List(Of String) = New List(Of String)
        ' Indexes 0 to 4 are read, matching the five-item cap in AddOutSrcItem.
        Dim CountMRUdItems As Integer = 4
        Dim mruList, itemName As String

        If ComboBoxControl.Equals(cmbSrcPath) Then
            mruList = My.Settings.SrcMRU

            ' An empty setting returns Nothing, and the caller then falls back to the default
            ' folder.
            If mruList.Length <= 0 Then Return Nothing

            For byt As Byte = 0 To CountMRUdItems
                itemName = getInfoS(mruList, "Item" & byt & ":=", "±")

                ' Missing or empty entries are skipped, so gaps in the numbering do not leave
                ' blank items.
                If itemName <> "" Then tmpList.Add(itemName)

            Next

        ElseIf ComboBoxControl.Equals(cmbOutputPath) Then
            mruList = My.Settings.OutputMru

            If mruList.Length <= 0 Then Return Nothing

            For byt As Byte = 0 To CountMRUdItems
                itemName = getInfoS(mruList, "Item" & byt & ":=", "±")

                If itemName <> "" Then tmpList.Add(itemName)

            Next
        End If

        ' A combo other than the two path boxes gets an empty array.
        Return tmpList.ToArray
    End Function

    Private Sub SetupSourceAndOutputDir()
        If GetMruList(cmbSrcPath) Is Nothing Then
            cmbSrcPath.Items.Add(GetSrcDir)
        Else
            cmbSrcPath.Items.AddRange(GetMruList(cmbSrcPath))
        End If

        If GetMruList(cmbOutputPath) Is Nothing Then
            cmbOutputPath.Items.Add(GetOutputDir)
        Else
            cmbOutputPath.Items.AddRange(GetMruList(cmbOutputPath))
        End If

        ' Index 0 is the most recent path, or the default folder when no MRU exists.
        cmbOutputPath.SelectedIndex = 0
        cmbSrcPath.SelectedIndex = 0

        Dim dummy As Object = cmbSrcPath.Tag
        ' While FillList runs, the flag makes AddOutSrcItem return at once; the previous tag is
        ' restored afterwards.
        cmbSrcPath.Tag = "SkipFlipComboBoxItems"

        FillList("")

        cmbSrcPath.Tag = dummy
        '############################
        '############################
    End Sub

    ''' <summary>
    ''' Returns True when the path cannot be used, so callers stop on True. A usable path is moved
    ''' to the front of the output MRU.
    ''' </summary>
    Private Function OutputPathNotValid() As Boolean
        Dim sOutputPath As String = cmbOutputPath.Text
        Dim sOutputPathNotExstErrorMsg As String = String.Format("Enter a valid output directory (i.e. C:\Video).", sOutputPath)
        Dim sCreateOutputDirMsg As String = String.Format("Directory {0} does not exists!{1}Create it?", sOutputPath, vbCrLf)
        Dim sMsg As String = ""

        If Directory.Exists(sOutputPath) Then
            AddOutSrcItem(cmbOutputPath, sOutputPath)
            Return False

        Else

            ' Paths of two characters or fewer, such as "C:", are rejected outright.
            If sOutputPath.Length <= 2 Then
                MessageBox.Show(sOutputPathNotExstErrorMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cmbOutputPath.Focus()
                Return True

            ElseIf sOutputPath.Length >= 3 Then
                ' The first three characters are compared with the logical drives. For "C:\Video",
                ' "C:\" is found, so the user is offered to create the folder; an unknown drive
                ' gets the error message instead.
                Dim partialPath As String = sOutputPath.Substring(0, 3)
                Dim resPathExist As Boolean = IsInArrayLst(partialPath, New ArrayList(Directory.GetLogicalDrives))

                If resPathExist Then
                    sMsg = sCreateOutputDirMsg
                Else
                    sMsg = sOutputPathNotExstErrorMsg
                End If
            End If

            If sMsg = sCreateOutputDirMsg Then
                Select Case MessageBox.Show(sMsg, "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case DialogResult.Yes
                        ' After the folder is created, the path counts as valid and is added to
                        ' the MRU.
                        Directory.CreateDirectory(sOutputPath)
                        AddOutSrcItem(cmbOutputPath, sOutputPath)
                        Return False
                    Case DialogResult.No
                        ' On No, the whole text is selected so the user can type over it.
                        cmbOutputPath.Focus()
                        cmbOutputPath.SelectAll()
                        Return True
                End Select

            ElseIf sMsg = sOutputPathNotExstErrorMsg Then
                MessageBox.Show(sMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cmbOutputPath.Focus()
                cmbOutputPath.SelectAll()
                Return True
            End If
        End If
        '############################
    End Function




#End Region


End Class
End Namespace
