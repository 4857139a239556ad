Namespace Encode_It
Module XP_ShutDown
    Sub ShutDnSystem(ByVal frmSender As System.Windows.Forms.Form)
        'frmSender is the form where the sub is called
        frmSender.Close()
        ' The Shutdown privilege in the moniker is enabled on this connection; Win32Shutdown needs
        ' it.
        Dim obs1 As Object = GetObject("winmgmts:{(Shutdown)}")
        Dim obs2 = obs1.ExecQuery("Select * from Win32_OperatingSystem")
        For Each obs In obs2
            'Result:
            '0 - Log Off
            '4 - Forced Log Off
            '1 - Shut Down
            '5 - Forced Shut Down
            '2 - Reboot
            '6 - Forced Reboot
            obs.Win32Shutdown(1)
        Next
    End Sub
End Module
End Namespace
