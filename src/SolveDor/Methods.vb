' Declares the job kinds for grid rows; each row's JobType cell holds the numeric value, which
' decides which cells get tagged CancelEvent when the row is added.
Namespace Encode_It
Partial Public Module Methods

    ''' <summary>
    ''' Members take implicit values 0 through 18, so reordering them changes what existing JobType
    ''' numbers mean.
    ''' </summary>
    Public Enum frameJobType As Byte
        A_NTSC_Wide
        B_NTSC_Full
        C_PAL_Wide
        D_PAL_Full
        E_MPEG2
        F_MPEG4
        G_SamsungSVI
        H_iPod
        I_PSP
        J_FLV
        K_YouTube_Up
        L_YouTube18_Up
        M_YouTubeRaw_Up
        N_GIF
        O_MP3
        P_AAC
        Q_Demutiplex
        R_AdScan
        S_None
    End Enum


End Module
End Namespace
