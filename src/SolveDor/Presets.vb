' Holds the application's two XML preset stores, static and user, as whole-document strings and
' edits them through XmlDocument. An edit loads one store into a fresh XmlDocument, finds a Preset
' element by its name attribute, changes or appends it, and passes the document to SavePreset.
' SavePreset works out the store from the header comment, copies the XML back into UserPresets or
' StaticPresets, and hands both strings to WriteToAppDir. A preset name is looked up in alStaticRW
' first and then among the user store's names to decide which store owns it. CreateNewPreset
' rebuilds a store's text from a template, stamping the application name and version into its
' header.
Imports System.IO
Imports System.Xml
Imports System.Text.RegularExpressions

Namespace Encode_It
''' <summary>
''' The whole XML text of both preset stores is kept in UserPresets and StaticPresets. Each edit
''' changes these strings, and SavePresets writes both of them to disk.
''' </summary>
Module Presets

    ''' <summary>
    ''' Finds the "Name VersionString" placeholder inside a header such as "&lt;!--User Preset Name
    ''' VersionString--&gt;". CreateNewPreset replaces it, so the header becomes "&lt;!--User Preset
    ''' &lt;name&gt; &lt;version&gt;--&gt;".
    ''' </summary>
    Private Const patternString As String = "(?<=<!--User\sPreset\s|<!--Static\sPreset\s)Name\sVersionString(?=-->)"
    ''' <summary>
    ''' String.Format puts AppInfo.Name in place of {0}. "Static Preset" must therefore be followed
    ''' by whitespace and that name, while "User Preset" only has to follow "&lt;!--".
    ''' </summary>
    Private Const presetSearchPattern As String = "(?<=<!--)User\sPreset|(?<=<!--)Static\sPreset(?=\s{0})"
    ''' <summary>
    ''' Whole-document XML of each store. GetPresetXml and GetPresetList read these strings, and
    ''' SavePreset and CreateNewPreset assign them.
    ''' </summary>
    Public UserPresets, StaticPresets As String

    ''' <summary>
    ''' Empty user-store template: a header comment carrying the placeholder, and an empty Presets
    ''' root.
    ''' </summary>
    Private Const masterUserPresets As String = "<?xml version=""1.0""?>" & vbCrLf & _
                                    "<!--User Preset Name VersionString-->" & vbCrLf & _
                                    "<Presets>" & vbCrLf & _
                                    "</Presets>"

    Friend Enum PresetTypes As Byte
        xmlStaticPresets = 0
        xmlUserPresets = 1
        None = 2
    End Enum

    Friend Function GetFilename(ByVal Preset As PresetTypes) As String

        ' Indexed by the enum value: 0 gives Presets.kps and 1 gives UserPresets.kps. None (2) is
        ' past the end and throws IndexOutOfRangeException.
        Dim sArray() As String = New String() {"Presets.kps", "UserPresets.kps"}
        Return sArray(Preset)

    End Function

    Public Function PresetFullPath(ByVal PresetName As String) As String

        Dim sPreset As String = ""

        ' alStaticRW is checked first, so a name listed there resolves to the static file even if
        ' the user store also holds it.
        If IsInArrayLst(PresetName, alStaticRW) Then

            sPreset = GetFilename(PresetTypes.xmlStaticPresets)

        ElseIf IsInLstOfStr(PresetName, GetPresetList(PresetTypes.xmlUserPresets)) Then

            sPreset = GetFilename(PresetTypes.xmlUserPresets)

        End If

        Return CurDir(sPreset)

    End Function

    Friend Function PresetFullPath(ByVal Preset As PresetTypes) As String

        Return CurDir(GetFilename(Preset))

    End Function

    ''' <summary>
    ''' Same lookup order as PresetFullPath. Names found in neither place give None.
    ''' </summary>
    Private Function GetPresetType(ByVal PresetName As String) As PresetTypes

        If IsInArrayLst(PresetName, alStaticRW) Then

            Return PresetTypes.xmlStaticPresets

        ElseIf IsInLstOfStr(PresetName, GetPresetList(PresetTypes.xmlUserPresets)) Then

            Return PresetTypes.xmlUserPresets

        End If

        Return PresetTypes.None

    End Function

    Public Function GetPresetXml(ByVal PresetName As String) As String

        Return GetPresetXml(GetPresetType(PresetName))

    End Function
    Public Function GetPresetXml(ByVal Preset As PresetTypes) As String

        Select Case Preset
            Case PresetTypes.xmlStaticPresets
                Return StaticPresets
            Case PresetTypes.xmlUserPresets
                Return UserPresets
            Case Else
                Return ""
        End Select

    End Function

    Friend Function GetPresetList(ByVal PresetType As PresetTypes) As List(Of String)
        Dim xDoc As New XmlDocument
        Dim lPresets As New List(Of String)

        ' For None nothing is loaded, and selecting from the empty document gives an empty list.
        Select Case PresetType
            Case PresetTypes.xmlStaticPresets : xDoc.LoadXml(StaticPresets)
            Case PresetTypes.xmlUserPresets : xDoc.LoadXml(UserPresets)
        End Select


        For Each PresetName As XmlNode In xDoc.SelectNodes("/Presets/Preset")
            ' Each Preset element needs a name attribute, because .Value is read from the
            ' attribute directly.
            lPresets.Add(PresetName.Attributes("name").Value)
        Next

        Return lPresets

    End Function

    ''' <summary>
    ''' Returns the first node whose name attribute equals name exactly, which is a case-sensitive
    ''' match, and skips nodes without that attribute. Returns Nothing when none match.
    ''' </summary>
    Friend Function FindNamedNode(ByVal nodes As XmlNodeList, ByVal name As String) As XmlNode
        For Each node As XmlNode In nodes
            Dim nameAttr As XmlAttribute = node.Attributes("name")
            If nameAttr IsNot Nothing AndAlso nameAttr.Value = name Then Return node
        Next
        Return Nothing
    End Function

    Public Function PresetDeleter(ByVal PresetName As String) As String
        Dim Preset As XmlNode
        Dim xDoc As New XmlDocument
        ' Deletion works on the user store only, so names held in the static store are not found
        ' here.
        xDoc.LoadXml(GetPresetXml(PresetTypes.xmlUserPresets))

        Dim PresetsElmt As XmlNode = xDoc.SelectSingleNode("//Presets")
        ' For an unknown name FindNamedNode returns Nothing and RemoveChild throws, so the name
        ' must exist in the user store.
        Preset = PresetsElmt.RemoveChild(FindNamedNode(xDoc.SelectNodes("//Preset"), PresetName))

        SavePreset(xDoc)
        Return Preset.Attributes("name").Value
    End Function

    Public Sub ReplacePreset(ByVal PresetName As String, ByVal newPresetNode As XmlNode)
        Dim Preset As XmlNode
        Dim xDoc As New XmlDocument

        ' A node from another document cannot be inserted, so ImportNode makes a copy owned by
        ' xDoc. LoadXml below replaces the content but not the document itself, so the copy can
        ' still be inserted.
        newPresetNode = xDoc.ImportNode(newPresetNode, True)
        xDoc.LoadXml(GetPresetXml(PresetName))

        Dim PresetsElmt As XmlNode = xDoc.SelectSingleNode("//Presets")
        Preset = FindNamedNode(xDoc.SelectNodes("//Preset"), PresetName)
        ' ReplaceChild keeps the preset at the same position among its siblings.
        PresetsElmt.ReplaceChild(newPresetNode, Preset)

        SavePreset(xDoc)

    End Sub

    Public Sub DeletePresets()
        Dim fnStatic As New FileInfo(PresetFullPath(PresetTypes.xmlStaticPresets))
        ' Deleting a missing file raises no error. A read-only file throws
        ' UnauthorizedAccessException, so its attributes are reset to Normal and the delete is
        ' tried once more.
        Try : fnStatic.Delete()
        Catch ex As UnauthorizedAccessException
            fnStatic.Attributes = FileAttributes.Normal
            fnStatic.Delete()
        End Try
        Dim fnUser As New FileInfo(PresetFullPath(PresetTypes.xmlUserPresets))
        Try : fnUser.Delete()
        Catch ex As UnauthorizedAccessException
            fnUser.Attributes = FileAttributes.Normal
            fnUser.Delete()
        End Try
    End Sub

    Public Sub SavePresets()
        Dim fnStatic As New FileInfo(PresetFullPath(PresetTypes.xmlStaticPresets))
        ' Same retry as in DeletePresets: on UnauthorizedAccessException the attributes are
        ' cleared and the write repeated once, and a second failure propagates. Only the file name
        ' is passed to WriteToAppDir.
        Try : WriteToAppDir(fnStatic.Name, StaticPresets)
        Catch ex As UnauthorizedAccessException
            fnStatic.Attributes = FileAttributes.Normal
            WriteToAppDir(fnStatic.Name, StaticPresets)
        End Try

        Dim fnUser As New FileInfo(PresetFullPath(PresetTypes.xmlUserPresets))
        Try : WriteToAppDir(fnUser.Name, UserPresets)
        Catch ex As UnauthorizedAccessException
            fnUser.Attributes = FileAttributes.Normal
            WriteToAppDir(fnUser.Name, UserPresets)
        End Try
    End Sub
    ''' <summary>
    ''' The header comment tells which store xDoc came from. The match is case-insensitive, but only
    ''' the exact text "User Preset" or "Static Preset" updates a store. Anything else changes
    ''' nothing. Both stores are then written to their files.
    ''' </summary>
    Private Sub SavePreset(ByVal xDoc As XmlDocument)

        Dim sElmtVal As String = Regex.Match(xDoc.InnerXml, String.Format(presetSearchPattern, AppInfo.Name), RegexOptions.IgnoreCase).Value

        Select Case sElmtVal
            Case "User Preset" : UserPresets = xDoc.InnerXml
            Case "Static Preset" : StaticPresets = xDoc.InnerXml
        End Select
        SavePresets()

    End Sub

    Public Sub EditSettings(ByVal PresetName As String, ByVal Value As String, ByVal attrib As String)
        ' Example: EditSettings("P", "True", "chkA") sets the text of <CheckBox name="chkA"> under
        ' preset P's Settings element to "True".
        EditPresetValue(PresetName, Value, "Settings", "CheckBox", attrib)
    End Sub

    Private Sub EditPresetValue(ByVal PresetName As String, ByVal Value As String, ByVal Setting As String, ByVal ControlType As String, ByVal attrib As String)

        Dim xDoc As New XmlDocument

        'Set xDoc of preset tyep
        If Not GetPresetType(PresetName) = PresetTypes.None Then xDoc.LoadXml(GetPresetXml(PresetName))

        Dim PresetNode As XmlNode = FindNamedNode(xDoc.SelectNodes("//Presets/Preset"), PresetName)
        ' The XPath is built from Setting and ControlType, for example ".//Settings/CheckBox". If
        ' no element carries attrib as its name, FindNamedNode returns Nothing and the assignment
        ' throws.
        FindNamedNode(PresetNode.SelectNodes(String.Format(".//{0}/{1}", Setting, ControlType)), attrib).InnerText = Value
        SavePreset(xDoc)
    End Sub

    Public Function UpdatePresetNode(ByVal PresetName As String, _
                                     ByVal tpAudioCtrls As TabPage, ByVal tpVideoCtrls As TabPage, _
                                     ByVal tpSettingsCtrls As Panel, ByVal WpdControls() As Control, _
                                     Optional ByVal Save As Boolean = True, Optional ByVal Sections() As String = Nothing) As XmlElement
        Dim PresetContent As String
        Dim Preset As PresetTypes
        Dim DisplayedValues As Boolean = True
        Dim xDoc As New XmlDocument


        'Set xDoc of preset tyep
        Preset = GetPresetType(PresetName)
        ' A name found in neither store is treated as new and is added to the user store.
        If Preset = PresetTypes.None Then
            PresetContent = GetPresetXml(PresetTypes.xmlUserPresets)
        Else
            PresetContent = GetPresetXml(PresetName)
        End If

        xDoc.LoadXml(PresetContent) 'Copy preset into buffer

        Dim PresetsElmt As XmlElement = xDoc.SelectSingleNode("//Presets")
        Dim Elmt, SectionElmt As XmlElement
        ' A new Preset element is appended on every call, and an existing preset with the same
        ' name stays in place. With Save set to False, the returned element can be passed to
        ' ReplacePreset, which copies it into the store in place of the old one.
        Dim PresetElmt As XmlElement = PresetsElmt.AppendChild(xDoc.CreateElement("Preset"))
        PresetElmt.SetAttribute("name", PresetName)
        Dim Section As String

        ' The default section order is Video, Audio, WPD, Settings. An unrecognised section name
        ' still gets an empty element.
        If Sections Is Nothing Then Sections = New String() {"Video", "Audio", "WPD", "Settings"}

        For Each Section In Sections
            SectionElmt = PresetElmt.AppendChild(xDoc.CreateElement(Section))

            Dim alControls As New ArrayList

            Select Case Section
                Case "Audio" : alControls.AddRange(tpAudioCtrls.Controls)
                Case "Video" : alControls.AddRange(tpVideoCtrls.Controls)
                Case "WPD" : alControls.AddRange(WpdControls)
                Case "Settings" : alControls.AddRange(tpSettingsCtrls.Controls)
            End Select

            For Each ctrl As Control In alControls

                ' Only these four control types are stored, and only direct children of each
                ' container are read; labels, buttons and other controls are skipped.
                If TypeOf ctrl Is ComboBox OrElse TypeOf ctrl Is TextBox OrElse _
                   TypeOf ctrl Is RadioButton OrElse TypeOf ctrl Is CheckBox Then

                    ' The element is named after the control's runtime type, so a CheckBox named
                    ' chkA is written as <CheckBox name="chkA">True</CheckBox>. A subclass is
                    ' written under its own type name, which the CheckBox path in EditPresetValue
                    ' does not match.
                    Elmt = SectionElmt.AppendChild(xDoc.CreateElement(ctrl.GetType.Name))
                    Elmt.SetAttribute("name", ctrl.Name)

                    With ctrl
                        ' A disabled control is stored as "ControlOff". An enabled one matches
                        ' DisplayedValues (True) and stores its state: "True"/"False" from Checked
                        ' for check and radio boxes, or Text for combo and text boxes.
                        Select Case .Enabled
                            Case False : Elmt.InnerText = "ControlOff"
                            Case DisplayedValues
                                If TypeOf ctrl Is CheckBox Then
                                    Dim cb As CheckBox : cb = ctrl
                                    Elmt.InnerText = cb.Checked.ToString
                                ElseIf TypeOf ctrl Is RadioButton Then
                                    Dim rb As RadioButton : rb = ctrl
                                    Elmt.InnerText = rb.Checked.ToString
                                ElseIf TypeOf ctrl Is ComboBox Then : Elmt.InnerText = .Text
                                ElseIf TypeOf ctrl Is TextBox Then : Elmt.InnerText = .Text
                                End If
                        End Select
                    End With

                End If

            Next
        Next

        ' With Save set to False nothing is written and the stores stay unchanged. The returned
        ' element still belongs to this local xDoc.
        If Save Then
            SavePreset(xDoc)
        End If

        Return PresetElmt

    End Function

    ''' <summary>
    ''' DeletePresets removes both files whatever pType is, but only the chosen store's string is
    ''' rebuilt. Nothing reaches disk until SavePresets runs.
    ''' </summary>
    Public Sub CreateNewPreset(ByVal pType As PresetTypes)

        DeletePresets()
        Dim s As String = AppInfo.Name & " " & Versioning.Info.GetVersionStr
        Select Case pType
            ' The static store starts from the embedded Presets resource and the user store from
            ' masterUserPresets. In both, the header placeholder becomes AppInfo.Name followed by
            ' the version string.
            Case PresetTypes.xmlStaticPresets : StaticPresets = Regex.Replace(My.Resources.Presets, patternString, s, RegexOptions.IgnoreCase)
            Case PresetTypes.xmlUserPresets : UserPresets = Regex.Replace(masterUserPresets, patternString, s, RegexOptions.IgnoreCase)
        End Select

    End Sub

End Module
End Namespace
