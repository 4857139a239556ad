' Checks whether a path string names a usable file or directory location and reports the result as
' a Status value. PathCheck and DirectoryCheck first test for an existing item, then an empty
' string, invalid characters and a root without a drive letter, in that order. Exceptions raised
' along the way are caught and turned into a Status, so callers get a value rather than an error.
' Character checks go through PathSplit, which separates the last backslash segment as the file
' name so that the file-name and directory character sets can be applied separately.
' AddToDirectoryList appends to a shared list held in MyConst.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Encode_It
Public Module PathStatus
    ''' <summary>
    ''' Builds a fresh list from the framework array on every call, so the checking loops below
    ''' rebuild it once per character.
    ''' </summary>
    Public Function InvalidFileNameChars() As List(Of Char)
        Return New List(Of Char)(Path.GetInvalidFileNameChars)
    End Function

    Public Function InvalidDirectortyChars() As List(Of Char)
        Return New List(Of Char)(Path.GetInvalidPathChars)
    End Function

    Friend Structure PathBuilder
        Dim Directory As String
        Dim Filename As String
    End Structure

    ''' <summary>
    ''' Splits on every backslash and treats the last segment as the file name; for C:\a\b.txt the
    ''' parts are C:, a and b.txt, giving Filename b.txt and Directory C:\a\ with the trailing
    ''' backslash restored. A path with no backslash yields an empty Directory.
    ''' </summary>
    Friend Function PathSplit(ByVal fullpath As String) As PathBuilder
        Dim SplitPath As PathBuilder
        Dim parts() As String = Split(fullpath, "\")
        SplitPath.Filename = parts(parts.GetUpperBound(0))

        SplitPath.Directory = ""
        For i As Integer = 0 To parts.GetUpperBound(0) - 1
            SplitPath.Directory &= parts(i) & "\"
        Next

        Return SplitPath
    End Function

    ''' <summary>
    ''' The file name is tested against the stricter file-name set and the directory against the
    ''' path set; a failure in either gives False.
    ''' </summary>
    Public Function PathCharsValid(ByVal iPath As String) As Boolean
        Dim splitPath = PathSplit(iPath)

        If InvalidFilenameChar(splitPath.Filename) Then
            Return False
        End If

        If InvalidDirChar(splitPath.Directory) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' There is no Return after the loop, so the Boolean default False comes back when no character
    ''' matches, including for an empty string.
    ''' </summary>
    Private Function InvalidFilenameChar(ByVal iFile As String) As Boolean
        For Each c As Char In iFile
            If InvalidFileNameChars().Contains(c) Then
                Return True
            End If
        Next
    End Function

    Private Function InvalidDirChar(ByVal iDir As String) As Boolean
        For Each c As Char In iDir
            If InvalidDirectortyChars().Contains(c) Then
                Return True
            End If
        Next
    End Function

    Public Function DirectoryCheck(ByVal iDir As String) As Status
        Try
            ' Tested before the empty case, so an existing directory is reported as
            ' E_AlreadyExists ahead of any other status.
            If Directory.Exists(iDir) Then
                Return Status.E_AlreadyExists
            End If

            ' Select Case True runs the first Case whose expression is True, so the order of these
            ' cases decides which status wins when several apply.
            Select Case True
                Case (iDir Is Nothing) OrElse (iDir = "")
                    'Empty path
                    Return Status.A_Empty
                Case InvalidDirChar(iDir)
                    'Invalid character
                    Return Status.D_ContainsInvalidCharacter
                ' A relative path such as data\x has an empty root, and a UNC root has no drive
                ' letter, so both report B_DriveNotFound.
                Case Not Regex.IsMatch(Path.GetPathRoot(iDir), "[a-zA-Z]:\\", RegexOptions.IgnoreCase)
                    'Drive not found
                    Return Status.B_DriveNotFound
            End Select

            Return Status.F_DoesNotExists

        Catch ex As PathTooLongException
            Return Status.C_PathTooLong
        Catch ex As UnauthorizedAccessException
            Return Status.G_UnauthorizedAccess
        Catch ex As ArgumentException
            Return Status.H_ArgumentError
        Catch ex As Exception
            Return Status.I_OtherError
        End Try
    End Function

    Public Function PathCheck(ByVal iPath As String) As Status
        Try
            If File.Exists(iPath) Then
                Return Status.E_AlreadyExists
            End If

            Select Case True
                Case (iPath Is Nothing) OrElse (iPath = "")
                    'Empty path
                    Return Status.A_Empty
                Case Not PathCharsValid(iPath)
                    'Invalid character
                    Return Status.D_ContainsInvalidCharacter
                Case Not Regex.IsMatch(Path.GetPathRoot(iPath), "[a-zA-Z]:\\", RegexOptions.IgnoreCase)
                    'Drive not found
                    Return Status.B_DriveNotFound
            End Select

            ' Creating and then deleting an empty file makes the system raise any permission,
            ' missing-folder or length error, which the Catch blocks map to a Status.
            File.WriteAllText(iPath, "") 'test if there is any error like permissions folder
            File.Delete(iPath)
            Return Status.F_DoesNotExists

        Catch ex As PathTooLongException
            Return Status.C_PathTooLong
        Catch ex As UnauthorizedAccessException
            Return Status.G_UnauthorizedAccess
        Catch ex As ArgumentException
            Return Status.H_ArgumentError
        Catch ex As Exception
            Return Status.I_OtherError
        End Try
    End Function

    ''' <summary>
    ''' Compares the root of iPath case-insensitively with each logical drive name and returns True
    ''' only when none matches.
    ''' </summary>
    Private Function DriveNotFound(ByVal iPath As String) As Boolean
        For Each drive In Directory.GetLogicalDrives()
            If Directory.GetDirectoryRoot(iPath).ToLower = drive.ToLower Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Enum StuctureType
        [File]
        Directory
    End Enum

    ''' <summary>
    ''' Members are numbered from 0 in declaration order, so A_Empty is 0 and I_OtherError is 8.
    ''' </summary>
    Public Enum Status
        A_Empty = 0 'path is empty
        B_DriveNotFound 'drive not found
        C_PathTooLong 'paths and file names longer than 256 chars http://msdn.microsoft.com/en-us/library/aa365247(VS.85).aspx
        D_ContainsInvalidCharacter 'contains an invalid character
        E_AlreadyExists 'any object already exists
        F_DoesNotExists
        G_UnauthorizedAccess
        H_ArgumentError
        I_OtherError
    End Enum

    ''' <summary>
    ''' The item is added to MyConst.DirLst only when Methods.IsInLstOfStr reports that it is not
    ''' already there.
    ''' </summary>
    Public Sub AddToDirectoryList(ByVal item As String)
        If Not Methods.IsInLstOfStr(item, MyConst.DirLst) Then
            MyConst.DirLst.Add(item)
        End If
    End Sub

End Module
End Namespace
