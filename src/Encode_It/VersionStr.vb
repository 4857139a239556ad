Namespace Encode_It
Public Module VersionStr
    Private Const RevStr = ".R"
    Public Function getVer() As String
        Dim tmp As String = ""
        Dim Major As String = String.Format("{0}", My.Application.Info.Version.Major)
        ' The Build component, not Minor, supplies the digits after the ".R" marker.
        Dim Minor As String = String.Format("{0}", My.Application.Info.Version.Build)
        Dim Rev As String = String.Format("{0}", My.Application.Info.Version.Revision)
        ' Builds below ten get a leading zero, so build 5 becomes "05" while build 12 stays "12".
        If IsNumeric(Minor) Then
            If CDbl(Minor) > 9 Then
                tmp = ""
            Else
                tmp = 0
            End If
        End If
        ' A zero revision is left off, giving "2.R05" rather than "2.R05.0".
        If CDbl(Rev) <= 0 Then
            Return Major & RevStr & tmp & Minor
        Else
            Return Major & RevStr & tmp & Minor & "." & Rev
        End If
    End Function
    ''' <summary>
    ''' Removes ".R" and the dots, so "2.R05" gives 205 and "2.R12.3" gives 2123.
    ''' </summary>
    Public Function getIntVer() As Integer
        Dim tmp As String = getVer().Replace(RevStr, "")
        tmp = tmp.Replace(".", "")
        ' The remaining digit string is converted implicitly to Integer on return.
        Return tmp
    End Function
End Module
End Namespace
