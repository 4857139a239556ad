' Writes or removes a file association under HKEY_CLASSES_ROOT, all from the constructor. When
' adding, a fixed chain of private steps fills one key with a description, a Shell\Open verb whose
' Command launches the program on the file, the default verb and an icon. Later steps open keys
' made by earlier ones, so the call order must be kept, and the desktop refresh follows either
' path.
Imports Microsoft.Win32

Namespace Encode_It
Public Class FileAssocation
    ''' <summary>
    ''' FileType and Extension receive the same argument, so every step reads and writes the same
    ''' HKEY_CLASSES_ROOT subkey.
    ''' </summary>
    Private FileType As String
    Private Extension As String
    Private Desc As String
    Private Verb As String
    Private ExePath As String
    Private Icon As String

    Public Sub New(ByVal iExtension As String, _
                   ByVal Description As String, _
                   ByVal ProgramPath As String, _
                   ByVal IconPath As String, _
                   Optional ByVal DeleteFileAssocations As Boolean = False)
        FileType = iExtension
        Extension = iExtension
        Desc = Description
        Verb = "Open"
        ExePath = ProgramPath
        Icon = IconPath

        If DeleteFileAssocations Then
            DelFileAssocation()
        Else
            ' These two steps must run first, because the steps after them open the type key with
            ' OpenSubKey, which returns Nothing for a missing key.
            SetFileType()
            SetFileDescription()
            AddAction()
            ' The shell puts the opened file's path in place of %1, and the program path and %1
            ' are joined with one space.
            SetExtensionCommandLine(Verb, FileType, Methods.addQuotes(ExePath) & Space(1) & Methods.addQuotes("%1"))
            SetDefaultAction()
            SetDefaultIcon()
        End If
        Methods.RefreshDeskTop()
    End Sub

    Private Sub SetFileType()
        Dim RegKey, RegSubKey As RegistryKey
        RegKey = Registry.ClassesRoot
        RegSubKey = RegKey.CreateSubKey(Extension)
        RegSubKey.SetValue("", FileType)

        RegKey.Close()
        RegSubKey.Close()
    End Sub

    Private Sub SetFileDescription()
        Dim RegKey, RegSubKey As RegistryKey
        RegKey = Registry.ClassesRoot
        RegSubKey = RegKey.CreateSubKey(FileType)
        RegSubKey.SetValue("", Desc)

        RegKey.Close()
        RegSubKey.Close()
    End Sub

    Private Sub AddAction()
        Dim Action As String = "Open With " & My.Application.Info.ProductName()
        Dim RegKey, RegSubKey, TypeKey, ShellKey As RegistryKey
        RegKey = Registry.ClassesRoot
        TypeKey = RegKey.OpenSubKey(FileType, True)
        ' Creating Shell and the verb key here lets SetExtensionCommandLine open them afterwards.
        ShellKey = TypeKey.CreateSubKey("Shell")
        RegSubKey = ShellKey.CreateSubKey(Verb)
        RegSubKey.SetValue("", Action)

        RegKey.Close()
        RegSubKey.Close()
        ShellKey.Close()
        TypeKey.Close()
    End Sub

    Private Sub SetExtensionCommandLine(ByVal Command As String, _
                                        ByVal FileType As String, _
                                        ByVal CommandLine As String, _
                                        Optional ByVal Name As String = "")
        Dim RegKey, RegSubKey, TypeKey, ShellKey, VerbKey As RegistryKey
        RegKey = Registry.ClassesRoot
        TypeKey = RegKey.OpenSubKey(FileType)
        ShellKey = TypeKey.OpenSubKey("Shell")
        ' Only the verb key is opened writable, since only it gets a new subkey.
        VerbKey = ShellKey.OpenSubKey(Command, True)
        RegSubKey = VerbKey.CreateSubKey("Command")
        RegSubKey.SetValue(Name, CommandLine)

        RegKey.Close()
        RegSubKey.Close()
        VerbKey.Close()
        ShellKey.Close()
        TypeKey.Close()
    End Sub

    Private Sub SetDefaultAction()
        Dim RegKey, RegSubKey, TypeKey As RegistryKey
        RegKey = Registry.ClassesRoot
        TypeKey = RegKey.OpenSubKey(FileType, True)
        RegSubKey = TypeKey.OpenSubKey("Shell", True)
        ' The default value of Shell names the verb run on double-click, here the Open verb added
        ' above.
        RegSubKey.SetValue("", Verb)

        RegKey.Close()
        RegSubKey.Close()
        TypeKey.Close()
    End Sub

    Private Sub SetDefaultIcon()
        Dim RegKey, RegSubKey, TypeKey As RegistryKey
        RegKey = Registry.ClassesRoot
        TypeKey = RegKey.OpenSubKey(FileType, True)
        RegSubKey = TypeKey.CreateSubKey("DefaultIcon")
        RegSubKey.SetValue("", Icon)

        RegKey.Close()
        RegSubKey.Close()
        TypeKey.Close()
    End Sub

    Private Sub DelFileAssocation()
        ' DeleteSubKeyTree throws ArgumentException when the key is absent, and catching it makes
        ' removing an unregistered extension a no-op.
        Try
            Dim RegKey As RegistryKey
            RegKey = Registry.ClassesRoot
            ' Since the type key is the extension key, this tree holds everything the add path
            ' wrote.
            RegKey.DeleteSubKeyTree(Extension)
            RegKey.Close()
        Catch ex As ArgumentException
            'do nothing exception handled
        End Try
    End Sub

End Class
End Namespace
