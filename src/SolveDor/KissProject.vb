' Creates a project entry: a uniquely named item under the main form's Projects menu, tagged with
' its own MyDataGridView and selected at once. The path constructor also reads the file, extracts
' its version and gives the contents and grid to a JobHandler. ProjectImportHandler compares that
' version with the application's and either fills the grid or asks the user first.
Namespace Encode_It
Public Class KissProject
    Public Enum Status As Byte
        AllOk
        DifferentVersion
        NoVerInfo
        FileTooBig
        IncorrectFileType
    End Enum

    Private Const DefaultName As String = "Project-(1)"
    Private filePath As String
    Private fileContents As String
    Private fsize As Long
    Private version As String
    Private versionStr As String
    Private Const MaxFileSize As Int64 = 100000
    Private tsmItem As ToolStripMenuItem

    'default constructor
    Public Sub New()
        tsmItem = MainFrm.tsmiProjects
        Dim thisDG As DataGridView = New MyDataGridView
        fName = getNewName(DefaultName, Nothing, tsmItem.DropDownItems)
        Dim NewItem As ToolStripItem = tsmItem.DropDownItems.Add(fName, Nothing, AddressOf Encode_It.ProjectItemClicked)
        NewItem.Tag = thisDG ' set tag to datagridview that we want to switch too when this menu item is clicked.
        ProjectItemClicked(NewItem, Nothing)
    End Sub

    Public Sub New(ByVal fullPath As String)
        tsmItem = MainFrm.tsmiProjects
        With My.Computer.FileSystem
            fName = getNewName(DefaultName, Nothing, tsmItem.DropDownItems)
            filePath = fullPath
            ' The text is trimmed before it is stored, so Text and the JobHandler never see
            ' leading or trailing whitespace, while fsize is still the length of the file on disk.
            fileContents = .ReadAllText(filePath).Trim
            fsize = .GetFileInfo(filePath).Length
            version = GetColData("<FileVersion=", fileContents)
            versionStr = "<FileVersion=" & version & ">"
        End With
        Dim thisDG As DataGridView = New MyDataGridView
        Dim NewItem As ToolStripItem = tsmItem.DropDownItems.Add(fName, Nothing, AddressOf Encode_It.ProjectItemClicked)
        Dim ImportHandler As New JobHandler(fileContents, thisDG)
        ' DG1_RowAdded is attached only for the import and removed right after it, so rows added
        ' to the grid later do not reach it.
        AddHandler thisDG.RowsAdded, AddressOf DG1_RowAdded
        ProjectImportHandler(ImportHandler)
        RemoveHandler thisDG.RowsAdded, AddressOf DG1_RowAdded
        NewItem.Tag = thisDG ' set tag to datagridview that we want to switch too when this menu item is clicked.
        ProjectItemClicked(NewItem, Nothing)
    End Sub

    Private fName As String
    Public ReadOnly Property Name() As String
        Get
            Return fName
        End Get
    End Property

    Public ReadOnly Property fileSize() As Long
        Get
            Return fsize
        End Get
    End Property

    Public ReadOnly Property fileVersion() As String
        Get
            Return version
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return fileContents
        End Get
    End Property

    Public ReadOnly Property MaximumFileSize() As Int64
        Get
            Return MaxFileSize
        End Get
    End Property

    Private Sub ProjectImportHandler(ByVal Job As JobHandler)
        Try
            ' New Version throws on an empty or malformed string, such as a missing version value,
            ' and the catch sends that, like a failed VersionOk check, to the Unknown label.
            If Not Versioning.Info.VersionOk(New Version(fileVersion)) Then GoTo Unknown
        Catch ex As Exception
            GoTo Unknown
        End Try
        ' A newer or older file needs the user's consent, an equal version imports directly, and
        ' Unknown joins the fallback below.
        Select Case Versioning.Info.CompareAtoB(New Version(fileVersion), AppInfo.version)
            Case Versioning.Info.VersionCompare.A_NewerThan_B
                Handle(Job, "newer")
            Case Versioning.Info.VersionCompare.A_OlderThan_B
                Handle(Job, "outdated")
            Case Versioning.Info.VersionCompare.A_SameAs_B
                Job.WriteFileOrMemoryToGrid()
            Case Versioning.Info.VersionCompare.Unknown
                GoTo Unknown
        End Select
        ' Exit Sub keeps the known cases from running on into the Unknown label.
        Exit Sub
Unknown:
        Handle(Job, "unknown or outdated")
    End Sub

    ''' <summary>
    ''' For a file at 1.0 that CompareAtoB rates older, the prompt reads "an outdated version string
    ''' (1.0)", and only a Yes answer imports.
    ''' </summary>
    Private Sub Handle(ByVal Job As JobHandler, ByVal status As String)
        Dim ans As DialogResult = MessageBox.Show(String.Format("Project was saved with an {0} version string ({1}).  Try import it anyway?", status, fileVersion), "Import Project", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
        If ans = Windows.Forms.DialogResult.Yes Then
            Job.WriteFileOrMemoryToGrid()
        End If
    End Sub

End Class
End Namespace
