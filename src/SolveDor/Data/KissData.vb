' Keeps application settings and users in one XML document held in shared fields, and writes it
' back encrypted after changes. The document is loaded once from the encrypted file pData.dto, or
' built empty in memory when that file does not exist. Each shared method of KissData creates a
' short-lived AppSettings or AppUsers provider whose constructor calls LoadXml, so every provider
' and every AppSetting or User wrapper reads and edits the same xDoc, SettingsNode and UsersNode.
' Settings are Setting elements under Settings and users are User elements under Users, each found
' by its name attribute, with values kept as named child elements. Every save goes through
' SaveToDisk, which stops writing once loading has hit a file access error.
Imports System.Xml
Imports System.Security.AccessControl
Imports System.IO

Namespace Encode_It.Data
''' <summary>
''' KissData holds no instance state, since every member it uses is Shared, so creating one only
''' makes sure the document is loaded.
''' </summary>
Public Class KissData

    ''' <summary>
    ''' The one in-memory document shared by KissData and both provider classes. It is Nothing until
    ''' the first LoadXml call and is never reset afterwards, so later LoadXml calls reuse it.
    ''' </summary>
    Protected Shared xDoc As XmlDocument
    ''' <summary>
    ''' Cached Settings element of xDoc, set by GetXmlFromDisk or CreateXml. AppSettings.Add appends
    ''' new Setting elements to it directly, so it must belong to the current xDoc.
    ''' </summary>
    Protected Shared SettingsNode As XmlElement
    ''' <summary>
    ''' Cached Users element, set alongside SettingsNode. AppUsers.AddUser appends new User elements
    ''' to it.
    ''' </summary>
    Protected Shared UsersNode As XmlElement
    ''' <summary>
    ''' True only when loading failed with an IOException or UnauthorizedAccessException. SaveToDisk
    ''' then writes nothing, so changes last only for the session.
    ''' </summary>
    Private Shared LoadFailed As Boolean

    ''' <summary>
    ''' These XPath forms select from the document root and are used for lookups, while the plain
    ''' names further down are used when creating elements.
    ''' </summary>
    Private Const cAppDataNode As String = "//AppData"
    Private Const cSettingsNode As String = "//AppData/Settings"
    Private Const cSettingNode As String = "//AppData/Settings/Setting"
    Private Const cUsersNode As String = "//AppData/Users"
    Private Const cUserNode As String = "//AppData/Users/User"

    Private Const cAppData As String = "AppData"
    Private Const cSetting As String = "Setting"
    Private Const cSettings As String = "Settings"
    Private Const cUsers As String = "Users"
    Private Const cUser As String = "User"

    ''' <summary>
    ''' Each member name, turned into text with ToString, becomes the name attribute of a Setting
    ''' element, so lookups under a renamed member no longer find elements stored under the old
    ''' name.
    ''' </summary>
    Public Enum eSetting As Byte
        YouTubeKey
        YouTubeDownloadEmail
    End Enum

    ''' <summary>
    ''' Value names the child element that holds a setting's value, and this class reads only that
    ''' member.
    ''' </summary>
    Public Enum eSettingProperty As Byte
        Name
        Value
    End Enum

    Public Sub New()
        'If we can access the disk, then we have the ability to 
        'use the datastore to retrieve values.  If we
        'are not able to access the disk, then we either create
        'an in-memory store or check for one in-memory.
        LoadXml()
    End Sub

    ''' <summary>
    ''' Reads the whole file as text, passes it through DeCryptStr and parses the result. Any
    ''' failure propagates to LoadXml, which decides whether saving stays allowed. If the parsed
    ''' document has no Settings or Users element, the cached node field for it ends up Nothing.
    ''' </summary>
    Protected Shared Function GetXmlFromDisk() As XmlDocument
        Dim UtfDoc As New XmlDocument
        UtfDoc.LoadXml(DeCryptStr(IO.File.ReadAllText(CurDir("pData.dto"))))
        SettingsNode = CType(UtfDoc.SelectSingleNode(cSettingsNode), XmlElement)
        UsersNode = CType(UtfDoc.SelectSingleNode(cUsersNode), XmlElement)
        Return UtfDoc
    End Function

    ''' <summary>
    ''' Builds the empty skeleton of an XML declaration, then AppData with empty Settings and Users
    ''' children, and points the cached node fields at those two new elements.
    ''' </summary>
    Protected Shared Function CreateXml() As XmlDocument
        Dim utfDoc As New XmlDocument
        utfDoc.AppendChild(utfDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty))

        Dim rootElem As XmlElement = utfDoc.CreateElement(cAppData)
        utfDoc.AppendChild(rootElem)

        SettingsNode = utfDoc.CreateElement(cSettings)
        rootElem.AppendChild(SettingsNode)

        UsersNode = utfDoc.CreateElement(cUsers)
        rootElem.AppendChild(UsersNode)

        Return utfDoc
    End Function

    ''' <summary>
    ''' Only the first call does any work, and checking xDoc first is what lets every provider
    ''' constructor call this freely. When the file is absent, a fresh skeleton is built in memory
    ''' and nothing is written until a later save.
    ''' </summary>
    Protected Shared Sub LoadXml()
        If xDoc Is Nothing Then
            LoadFailed = False
            Try
                If IO.File.Exists(CurDir("pData.dto")) Then
                    xDoc = GetXmlFromDisk()
                Else
                    xDoc = CreateXml()
                End If
            Catch ex As Exception
                ErrorLogger(ex)
                ' Any read, decrypt or parse failure is logged, and the store starts empty in
                ' memory. A file that could not be read is not overwritten by the empty store.
                LoadFailed = TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                xDoc = CreateXml()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Encrypts the whole document's InnerXml and writes it through WriteToAppDir, or to pData.dto
    ''' inside SaveToDir when one is given. Does nothing while xDoc is Nothing or after a load
    ''' access failure.
    ''' </summary>
    Protected Shared Sub SaveToDisk(Optional ByVal SaveToDir As String = "")
        If Not xDoc Is Nothing AndAlso Not LoadFailed Then
            Try
                'Move write path to the App Dir.
                If SaveToDir = "" Then
                    WriteToAppDir("pData.dto", EnCryptStr(xDoc.InnerXml))
                Else
                    WriteFile(Path.Combine(SaveToDir, "pData.dto"), EnCryptStr(xDoc.InnerXml))
                End If
            Catch prot As UnauthorizedAccessException
                Dim dataFile As FileInfo = New FileInfo(If(SaveToDir = "", CurDir("pData.dto"), Path.Combine(SaveToDir, "pData.dto")))
                Dim attPMode As FileAttributes = dataFile.Attributes
                dataFile.Attributes = FileAttributes.Normal
                WriteFile(dataFile.FullName, EnCryptStr(xDoc.InnerXml))
                dataFile.Attributes = attPMode
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds the setting with overwrite allowed, so an existing one of the same name is deleted and
    ''' replaced by an empty Setting element, losing its old value. The document is then saved to
    ''' SavetoDir or the default location.
    ''' </summary>
    Public Shared Function AddSetting(ByVal setting As eSetting, Optional ByVal SavetoDir As String = "") As AppSettings.AppSetting
        Dim settings As New AppSettings
        Dim newSetting As AppSettings.AppSetting = settings.Add(setting, True)
        SaveToDisk(SavetoDir)
        Return newSetting
    End Function

    ''' <summary>
    ''' Looks the setting up through the AppSettings default property, so a setting that is not
    ''' stored still yields a wrapper rather than Nothing.
    ''' </summary>
    Public Shared Function GetSetting(ByVal setting As eSetting) As AppSettings.AppSetting
        Dim settings As New AppSettings
        Return settings(setting)
    End Function

    ''' <summary>
    ''' Converts the text with Enum.Parse, which is case-sensitive here and throws ArgumentException
    ''' for text matching no eSetting member. For example, "YouTubeKey" is accepted but "youtubekey"
    ''' is not.
    ''' </summary>
    Public Shared Function GetSetting(ByVal setting As String) As AppSettings.AppSetting
        Dim settings As New AppSettings
        Return settings(CType([Enum].Parse(GetType(eSetting), setting.ToString), eSetting))
    End Function

    ''' <summary>
    ''' Removes the named Setting element and saves in the same call.
    ''' </summary>
    Public Shared Sub DeleteSetting(ByVal settingName As eSetting)
        Dim settings As New AppSettings
        settings.Delete(settingName, True)
    End Sub

    ''' <summary>
    ''' Empties the Settings element and saves.
    ''' </summary>
    Public Shared Sub DeleteAllSettings()
        Dim settings As New AppSettings
        settings.DeleteAll(True)
    End Sub

    Public Shared Function GetAllSettings() As AppSettings.AppSetting()
        Dim settings As New AppSettings
        Return settings.GetAllSettings
    End Function

    ''' <summary>
    ''' Adds a User element for the name and saves. There is no check for an existing user, so
    ''' adding the same name twice leaves two User elements.
    ''' </summary>
    Public Shared Function AddUser(ByVal name As String) As AppUsers.User
        Dim newUser As AppUsers.User
        ' The AppUsers instances in these shared methods are local, with no handlers attached, so
        ' their UserAdded, UserDeleted and AllUsersDeleted events reach nobody from here.
        Dim users As New AppUsers
        newUser = users.Add(name)
        SaveToDisk()
        Return newUser
    End Function

    ''' <summary>
    ''' Only user.Username is used, so values already set on the passed User are not copied into the
    ''' new element.
    ''' </summary>
    Public Shared Sub AddUser(ByVal user As AppUsers.User)
        Dim users As New AppUsers
        users.Add(user)
        SaveToDisk()
    End Sub

    ''' <summary>
    ''' Removes the node that Presets.FindNamedNode picks for the name, then saves.
    ''' </summary>
    Public Shared Sub DeleteUser(ByVal username As String)
        Dim users As New AppUsers
        users.DeleteUser(username)
        SaveToDisk()
    End Sub

    ''' <summary>
    ''' Removes every user and saves.
    ''' </summary>
    Public Shared Sub DeleteAllUser()
        Dim users As New AppUsers
        users.DeleteAllUsers()
        SaveToDisk()
    End Sub

    ''' <summary>
    ''' Returns one wrapper per User element, in document order, and needs no save.
    ''' </summary>
    Public Shared Function GetAllUsers() As AppUsers.User()
        Dim users As New AppUsers
        Return users.GetAllUsers
    End Function

    Public Shared Function GetUser(ByVal username As String) As AppUsers.User
        Dim users As New AppUsers
        Return users(username)
    End Function

#Region "Provider Classes"
    'Provider Classes
    Public Class AppSettings
        ''' <summary>
        ''' Index of the name attribute. It holds because Add sets name as the first and only
        ''' attribute of each Setting element.
        ''' </summary>
        Private Const attribSettingName As Byte = 0

        ''' <summary>
        ''' The shared document is loaded on first use, so any AppSettings instance sees the same
        ''' data as KissData's shared methods.
        ''' </summary>
        Public Sub New()
            'The datamodel has to be loaded.
            LoadXml()
        End Sub

        Public Sub Close()
            'Save the data to disk.
            SaveToDisk()
        End Sub

        ''' <summary>
        ''' Returns a wrapper for the new setting, which has no value yet. With Overwrite False and
        ''' an existing setting, an error box is shown and Nothing is returned, so callers get
        ''' Nothing in that case.
        ''' </summary>
        Public Function Add(ByVal setting As eSetting, Optional ByVal Overwrite As Boolean = False) As AppSetting
            'Check for existing setting.
            If SettingExists(setting) = True Then
                'OverWrite the setting?
                If Overwrite = True Then
                    ' Deletes without saving, which leaves the caller to decide when the document
                    ' goes to disk.
                    Delete(setting)
                ElseIf Overwrite = False Then
                    'User is not permitted to overwrite.
                    MessageBox.Show(String.Format("Setting '{0}' already exists!", setting.ToString), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
            End If

            ' Appended through the cached SettingsNode, so the new element lands in the Settings
            ' element of the current xDoc.
            Dim settingelem As XmlElement = CType(SettingsNode.AppendChild(xDoc.CreateElement(cSetting)), XmlElement)
            settingelem.SetAttribute("name", setting.ToString)
            Return New AppSetting(setting)
        End Function

        Public Sub Delete(ByVal setting As String, Optional ByVal SaveChanges As Boolean = False)
            DeleteSetting(setting, SaveChanges)
        End Sub

        Public Sub Delete(ByVal setting As eSetting, Optional ByVal SaveChanges As Boolean = False)
            DeleteSetting(setting.ToString, SaveChanges)
        End Sub

        ''' <summary>
        ''' Finds the Settings parent and the Setting with the matching name attribute, then removes
        ''' that child. The document is saved only when SaveChanges is True. Callers such as Add
        ''' check that the setting exists first.
        ''' </summary>
        Protected Sub DeleteSetting(ByVal setting As String, ByVal SaveChanges As Boolean)

            Dim delNode As XmlNode = xDoc.SelectSingleNode(cSettingsNode)
            Dim SettingNode As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, setting))
            delNode.RemoveChild(SettingNode)
            If SaveChanges = True Then
                SaveToDisk()
            End If
        End Sub

        ''' <summary>
        ''' RemoveAll clears every Setting child while the Settings element itself stays, so later
        ''' Add calls still find it.
        ''' </summary>
        Public Sub DeleteAll(Optional ByVal SaveChanges As Boolean = False)

            Dim delNode As XmlNode = xDoc.SelectSingleNode(cSettingsNode)
            delNode.RemoveAll()
            If SaveChanges = True Then
                SaveToDisk()
            End If
        End Sub

        ''' <summary>
        ''' Returns a wrapper named from the stored name attribute. When no element matches, the
        ''' wrapper is built from an empty name, and its Value getter then finds nothing.
        ''' </summary>
        Default Public ReadOnly Property GetSetting(ByVal setting As eSetting) As AppSetting
            Get
                Dim settingElement As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, setting.ToString))
                If settingElement Is Nothing Then
                    Return New AppSetting("")
                Else
                    'Return the setting('s) value(s)...
                    Return New AppSetting(settingElement.Attributes(attribSettingName).Value)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Builds one wrapper per child of Settings, named from each child's first attribute, in
        ''' document order. An empty Settings element gives an empty array.
        ''' </summary>
        Public ReadOnly Property GetAllSettings() As AppSetting()
            Get
                Dim RetSettings As New List(Of AppSetting)
                Dim settingsNode As XmlNode = xDoc.SelectSingleNode(cSettingsNode)
                For Each setting As XmlNode In settingsNode.ChildNodes
                    RetSettings.Add(New AppSetting(setting.Attributes(attribSettingName).Value))
                Next
                Return RetSettings.ToArray
            End Get
        End Property

        ''' <summary>
        ''' True when at least one Setting element carries the given name.
        ''' </summary>
        Protected Function SettingExists(ByVal setting As eSetting) As Boolean
            Dim settingelement As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, setting.ToString))
            If settingelement Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Function

        'Provider Model classes
        Public Class AppSetting
            ''' <summary>
            ''' The setting's name is the only state, and each Value access looks the element up
            ''' again in the shared document, so a wrapper keeps working after the document changes.
            ''' </summary>
            Protected iSettingName As String

            Public Sub New(ByVal setting As eSetting)
                iSettingName = setting.ToString
            End Sub

            Public Sub New(ByVal setting As String)
                iSettingName = setting
            End Sub

            Public ReadOnly Property SettingName() As String
                Get
                    Return iSettingName
                End Get
            End Property

            ''' <summary>
            ''' Reads and writes the Value child of the Setting element. For example, setting Value
            ''' to abc on the YouTubeKey wrapper stores abc as the text of a Value element inside
            ''' that Setting element, and the document is saved at once.
            ''' </summary>
            Public Property Value() As String
                Get
                    Return GetValue(eSettingProperty.Value.ToString)
                End Get
                Set(ByVal Value As String)
                    SetValue(eSettingProperty.Value.ToString, Value)
                End Set
            End Property

            ''' <summary>
            ''' Returns empty text both when the Setting element is missing and when it has no child
            ''' of that name, so callers cannot tell the two cases apart.
            ''' </summary>
            Protected Function GetValue(ByVal SettingName As String) As String
                'Retrieve the target setting.
                Dim settingsnode As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, iSettingName))
                If Not settingsnode Is Nothing Then
                    'Retrieve the target Setting.
                    Dim targval As XmlNode = settingsnode.SelectSingleNode(SettingName)
                    If Not targval Is Nothing Then Return targval.InnerText
                    Return ""
                Else
                    Return ""
                End If
            End Function

            ''' <summary>
            ''' The named Setting element must already exist, as it does after Add. A new child
            ''' element replaces any existing child of the same name instead of being added beside
            ''' it, so repeated sets do not pile up children. Every change is saved immediately.
            ''' </summary>
            Protected Sub SetValue(ByVal SettingName As String, ByVal SettingValue As String)
                'Places the target in memory... 
                Dim settingsnode As XmlNode = xDoc.SelectSingleNode(cUserNode)
                Dim targSetting As XmlNode = xDoc.SelectSingleNode(String.Format("{0}[@name='{1}']", cSettingNode, iSettingName))
                Dim SetElem As XmlElement = xDoc.CreateElement(SettingName)
                SetElem.InnerText = SettingValue
                If targSetting.SelectSingleNode(SettingName) Is Nothing Then
                    targSetting.AppendChild(SetElem)
                Else
                    targSetting.ReplaceChild(SetElem, targSetting.SelectSingleNode(SettingName))
                End If
                SaveToDisk()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' These names serve as child element names under each User element, and the User class reads
    ''' and writes Password, Tick and AuthKey.
    ''' </summary>
    Public Enum UserItems As Byte
        OK
        Username
        Password
        Authorization_Life
        AuthKey
        Tick
    End Enum

    ''' <summary>
    ''' Provider for User elements. Its constructor makes sure the shared document is loaded, and
    ''' its events report changes made through this instance.
    ''' </summary>
    Public Class AppUsers
        Private UserNode As XmlElement
        ''' <summary>
        ''' Index of the name attribute, which AddUser sets as the first and only attribute.
        ''' </summary>
        Private Const attribUsername As Byte = 0

        Public Event UserAdded(ByVal Username As String)
        Public Event UserDeleted(ByVal Username As String)
        Public Event AllUsersDeleted()

        Public Sub New()
            'The Data Model has to be loaded.
            LoadXml()
        End Sub

        ''' <summary>
        ''' Saves the whole shared document, including changes made through other providers.
        ''' </summary>
        Public Sub Close()
            SaveToDisk()
        End Sub

        ''' <summary>
        ''' Only the username is taken from the passed User.
        ''' </summary>
        Public Sub Add(ByVal user As User)
            AddUser(user.Username)
        End Sub

        Public Function Add(ByVal username As String) As User
            Return AddUser(username)
        End Function

        ''' <summary>
        ''' Appends a User element with a name attribute, raises UserAdded once the element exists,
        ''' and returns a wrapper. The document is not saved here.
        ''' </summary>
        Protected Function AddUser(ByVal username As String) As User
            'Add Specified User
            Dim userElement As XmlElement = CType(UsersNode.AppendChild(xDoc.CreateElement(cUser)), XmlElement)
            userElement.SetAttribute("name", username)
            RaiseEvent UserAdded(username)
            Return New User(username)
        End Function

        ''' <summary>
        ''' The node is found by Presets.FindNamedNode over all User elements and removed from
        ''' Users. UserDeleted is raised only after the removal, and saving is left to the caller.
        ''' </summary>
        Public Sub DeleteUser(ByVal UserName As String)
            'Delete the specified user...
            Dim delNode As XmlNode = xDoc.SelectSingleNode(cUsersNode)
            Dim userElem As XmlNode = Presets.FindNamedNode(xDoc.SelectNodes(cUserNode), UserName)
            delNode.RemoveChild(userElem)
            RaiseEvent UserDeleted(UserName)
        End Sub

        ''' <summary>
        ''' Clears every child of Users, then raises AllUsersDeleted. Nothing is saved here.
        ''' </summary>
        Public Sub DeleteAllUsers()
            'Delete All Users...
            Dim delNode As XmlNode = xDoc.SelectSingleNode(cUsersNode)
            delNode.RemoveAll()
            RaiseEvent AllUsersDeleted()
        End Sub

        ''' <summary>
        ''' Builds the wrapper from the stored name attribute of the node that Presets.FindNamedNode
        ''' returns.
        ''' </summary>
        Default Public ReadOnly Property GetUser(ByVal UserName As String) As User
            Get
                'Retrieve the target user out of the list.
                Dim userelem As XmlNode = Presets.FindNamedNode(xDoc.SelectNodes(cUserNode), UserName)
                Return New User(userelem.Attributes(attribUsername).Value)
            End Get
        End Property

        ''' <summary>
        ''' Builds one wrapper per child of Users, in document order. An empty Users element gives
        ''' an empty array.
        ''' </summary>
        Public ReadOnly Property GetAllUsers() As User()
            Get
                'Return all users in the users node.
                Dim RetUsers As New List(Of User)
                Dim userNode As XmlNode = xDoc.SelectSingleNode(cUsersNode)
                For Each user As XmlNode In userNode.ChildNodes
                    RetUsers.Add(New User(user.Attributes(attribUsername).Value))
                Next
                Return RetUsers.ToArray
            End Get
        End Property

        ''' <summary>
        ''' Wraps a username, and each property access finds the User element again, so values
        ''' always come from the shared document.
        ''' </summary>
        Public Class User
            Protected iusername As String

            Public Sub New(ByVal Username As String)
                iusername = Username
            End Sub

            Public ReadOnly Property Username() As String
                Get
                    Return iusername
                End Get
            End Property

            ''' <summary>
            ''' Stored through EnCryptStr and read back through DeCryptStr, so the Password child
            ''' element holds only the encrypted text.
            ''' </summary>
            Public Property Password() As String
                Get
                    Return DeCryptStr(GetValue(UserItems.Password.ToString))
                End Get
                Set(ByVal Value As String)
                    SetValue(UserItems.Password.ToString, EnCryptStr(Value))
                End Set
            End Property

            ''' <summary>
            ''' Stored and returned as plain text in the Tick child element.
            ''' </summary>
            Public Property Tick() As String
                Get
                    Return GetValue(UserItems.Tick.ToString)
                End Get
                Set(ByVal value As String)
                    SetValue(UserItems.Tick.ToString, value)
                End Set
            End Property

            ''' <summary>
            ''' Kept in the AuthKey child element, because the UserItems name differs from the
            ''' property name.
            ''' </summary>
            Public Property AuthString() As String
                Get
                    Return GetValue(UserItems.AuthKey.ToString)
                End Get
                Set(ByVal value As String)
                    SetValue(UserItems.AuthKey.ToString, value)
                End Set
            End Property

            ''' <summary>
            ''' Returns the child's inner text, or Nothing when the user has no such child. This
            ''' differs from AppSetting's GetValue, which returns empty text.
            ''' </summary>
            Private Function GetValue(ByVal usersetting As String) As String
                'Retrieve the target user.
                Dim usernode As XmlNode = Presets.FindNamedNode(xDoc.SelectNodes(cUserNode), Username)
                'Retrieve the target value.
                Dim targval As XmlNode = usernode.SelectSingleNode(usersetting)
                If Not targval Is Nothing Then Return usernode.SelectSingleNode(usersetting).InnerText
                Return Nothing
            End Function

            ''' <summary>
            ''' Finds the user's element, replaces or appends the named child with the new text, and
            ''' saves at once. The user must already exist in the document.
            ''' </summary>
            Private Sub SetValue(ByVal SettingName As String, ByVal SettingValue As String)
                'Places the target in memory... 
                Dim usernode As XmlNode = xDoc.SelectSingleNode(cUserNode)
                Dim targSetting As XmlNode = Presets.FindNamedNode(xDoc.SelectNodes(cUserNode), iusername)
                Dim SetElem As XmlElement = xDoc.CreateElement(SettingName)
                SetElem.InnerText = SettingValue
                If targSetting.SelectSingleNode(SettingName) Is Nothing Then
                    targSetting.AppendChild(SetElem)
                Else
                    targSetting.ReplaceChild(SetElem, targSetting.SelectSingleNode(SettingName))
                End If
                SaveToDisk()
            End Sub
        End Class
    End Class
#End Region

End Class

End Namespace
