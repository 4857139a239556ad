Namespace Encode_It
Partial Module Methods

    Friend Enum TempDirType As Byte
        SystemDefault
        UserDefined
    End Enum

    ''' <summary>
    ''' Numbers are fixed explicitly, so reordering members keeps their values.
    ''' </summary>
    Friend Enum LinkType As Byte
        A_YouTube = 0
        B_Google = 1
        C_RemoteFile = 2
        D_LocalFile = 4
        E_Unknown = 3
    End Enum

End Module
End Namespace
