' Closes the given form, then asks WMI, with the Shutdown privilege, for each
' Win32_OperatingSystem instance and calls Win32Shutdown with flag 1, which requests a shutdown.
Namespace Encode_It
Module XP_ShutDown
    Public Sub ShutDnSystem(ByVal frmSender As Form)
        frmSender.Close()
        Dim strComputer As Object = GetObject("winmgmts:{(Shutdown)}")
        Dim colOperatingSystems As Object = strComputer.ExecQuery("Select * from Win32_OperatingSystem")
        Dim objOperatingSystem As Object
        For Each objOperatingSystem In colOperatingSystems
            objOperatingSystem.Win32Shutdown(1)
        Next objOperatingSystem
    End Sub

End Module
End Namespace
