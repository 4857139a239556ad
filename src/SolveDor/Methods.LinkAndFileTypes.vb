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

    ''' <summary>
    ''' Demux copies the video stream out as mpeg2video, so only MPEG-2 containers qualify.
    ''' Lower case, as FileTypeOk compares against the lower-cased file name.
    ''' </summary>
    Friend ReadOnly DemuxFileTypes As String() = New String() {".mpg", ".vob", ".ts"}

    ''' <summary>
    ''' Comskip scans MPEG-2 program and transport streams (its .d2v/.cpf output is MPEG-2 only).
    ''' </summary>
    Friend ReadOnly ComskipFileTypes As String() = New String() {".mpg", ".vob", ".ts"}

End Module
End Namespace
