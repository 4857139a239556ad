Namespace Encode_It
Public Module AppInfo
    Public ReadOnly Property GUID() As String
        Get
            ' Reads the GuidAttribute declared on the running assembly itself; inherited
            ' attributes are skipped, and an assembly without one yields an empty array, so the
            ' (0) index throws.
            Return CType(System.Reflection.Assembly.GetExecutingAssembly.GetCustomAttributes(
                GetType(System.Runtime.InteropServices.GuidAttribute), False)(0), System.Runtime.InteropServices.GuidAttribute).Value
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            ' Comes from the assembly's product attribute, not its file name.
            Return My.Application.Info.ProductName
        End Get
    End Property

    Public ReadOnly Property version() As System.Version
        Get
            ' Returns the assembly version.
            Return My.Application.Info.Version
        End Get
    End Property

End Module
End Namespace
