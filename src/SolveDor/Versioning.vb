Namespace Encode_It.Versioning
''' <summary>
''' Checks and compares version numbers, such as a project file's header version and the
''' program's own (AppInfo.version).
''' </summary>
Public Class Info

    Public Enum VersionCompare As Byte
        Unknown
        A_OlderThan_B
        A_SameAs_B
        A_NewerThan_B
    End Enum

    ''' <summary>
    ''' The program's version as VersionStr shows it, e.g. "1.R00".
    ''' </summary>
    Public Shared Function GetVersionStr() As String
        Return VersionStr.getVer()
    End Function

    ''' <summary>
    ''' True for a full major.minor.build.revision version, the form the program writes
    ''' (AppInfo.version.ToString). A missing or shortened version is rejected.
    ''' </summary>
    Public Shared Function VersionOk(ByVal ver As Version) As Boolean
        If ver Is Nothing Then Return False
        ' Version leaves the parts that were not given at -1.
        Return ver.Build >= 0 AndAlso ver.Revision >= 0
    End Function

    ''' <summary>
    ''' Tells whether A is newer than, older than or the same as B. Unknown when either is missing.
    ''' </summary>
    Public Shared Function CompareAtoB(ByVal A As Version, ByVal B As Version) As VersionCompare
        If A Is Nothing OrElse B Is Nothing Then Return VersionCompare.Unknown
        Dim res As Integer = A.CompareTo(B)
        If res > 0 Then
            Return VersionCompare.A_NewerThan_B
        ElseIf res < 0 Then
            Return VersionCompare.A_OlderThan_B
        Else
            Return VersionCompare.A_SameAs_B
        End If
    End Function

End Class
End Namespace
