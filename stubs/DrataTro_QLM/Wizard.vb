' Stand-in for the licence wizard (DrataTro_QLM.exe) that the add-in starts and waits for. The
' licence server is not here, so this wizard always refuses: it records Reg = 0 (terms not
' accepted, not licensed) and exits. It never records any other state.
Module Wizard
    Sub Main()
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Selrirex\Selledor\10.0", "Reg", 0)
    End Sub
End Module
