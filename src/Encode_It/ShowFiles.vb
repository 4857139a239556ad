Namespace Encode_It
Module ShowFiles
    ''' <summary>
    ''' The text IsInArrayLst returns for these names fills the Required field.
    ''' </summary>
    Dim FilesNeeded As ArrayList = New ArrayList(New String() {"ffmpeg.exe", "comskip.exe", "WMDMCMD.exe", "pthreadGC2.dll"})

    Function RequiredFilesStatus() As String
        ' The path is relative, so it resolves against the current working directory; that is why
        ' the error message reports CurDir.
        Dim EngineDirectory As System.IO.DirectoryInfo = New System.IO.DirectoryInfo("Engines\")
        Dim RequiredFiles() As String = New String() {"*.exe", "*.dll", "*.ini"}
        Dim tmpComplete As String = String.Empty
        Try
            For Each myType As String In RequiredFiles
                ' Only files that exist are listed here; missing required files are added after
                ' the listing.
                For Each fInfo As System.IO.FileInfo In EngineDirectory.GetFiles(myType)
                    Dim fName As String = fInfo.Name
                    Dim fVersion As String = fileVer(fInfo.FullName)
                    Dim IsRequired As String = IsInArrayLst(fInfo.Name, FilesNeeded)
                    Dim Found As String = fInfo.Exists
                    tmpComplete &= String.Format("{0}{5}{1}{5}Required={2}{5}Found={3}{4}{4}", fName, fVersion, IsRequired, Found, ControlChars.CrLf, ", ")
                Next
            Next
            For Each needed As String In FilesNeeded
                Dim neededPath As String = System.IO.Path.Combine(EngineDirectory.FullName, needed)
                If Not System.IO.File.Exists(neededPath) Then
                    ' Because the file is missing, fileVer gets a FileNotFoundException here, so
                    ' these entries show v0.0.0.0.
                    tmpComplete &= String.Format("{0}{5}{1}{5}Required={2}{5}Found={3}{4}{4}", needed, fileVer(neededPath), "True", "False", ControlChars.CrLf, ", ")
                End If
            Next
            Return tmpComplete
        Catch ex As System.IO.DirectoryNotFoundException
            Dim msg As String = String.Format("One or more of the required files were not found in the '{0}' folder current working directory.{2}Current='{1}'", EngineDirectory, CurDir(), ControlChars.CrLf)
            Return msg
        End Try
    End Function

    Private Function fileVer(ByVal app As String) As String
        Dim Version As String = ""
        Try
            Version = "v" & FileVersionInfo.GetVersionInfo(app).FileVersion.Replace(", ", ".")
            Return Version
        Catch ex As Exception
            If TypeOf ex Is NullReferenceException Then Version = "v0.0.0.0"
            If TypeOf ex Is System.IO.FileNotFoundException Then Version = "v0.0.0.0"
            Return Version
        End Try
    End Function
End Module
End Namespace
