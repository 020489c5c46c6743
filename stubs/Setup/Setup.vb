' Stand-in for the publisher's installers. For each product named as name:major:minor:addinfile
' (default selledor:10:1:Selledor.vsto) it writes the add-in manager's machine key and lays out
' the product folder under Program Files with its add-in file and MASTER collections. It also
' installs Selledor: its installer values (never licence state) and its master data folder, and makes
' the user's Desktop folder, which every Windows user has (Validate notes writes its report there).
Imports System.IO
Imports Microsoft.Win32

Public Module Setup
    Const ManagerKey As String = "Software\Contoso Media\Add-in Manager PPT\"

    Sub Main(args As String())
        If args.Length = 0 Then args = {"selledor:10:1:Selledor.vsto"}
        For Each arg In args
            Dim p = arg.Split(":"c)
            InstallProduct(p(0), CInt(p(1)), p(2), p(3))
        Next
        InstallSelledor()
    End Sub

    ''' <summary>
    ''' The values Selledor reads and nothing writes: the templates and preference folders, the
    ''' folder of the licence wizard (this program's own, where the build puts DrataTro_QLM.exe) and
    ''' the installer key Q2; then the shipped Masters folder (beside this program) under Program Files.
    ''' </summary>
    Public Sub InstallSelledor()
        Const Key As String = "HKEY_CURRENT_USER\SOFTWARE\Selrirex"
        Dim here = Path.GetDirectoryName(GetType(Setup).Assembly.Location) & "/"
        Dim templates = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Microsoft/Templates/"
        Dim prefs = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/Selrirex/Selledor/10.0/"
        Dim masters = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "/Selrirex/Selledor/10.0/Masters/"
        Directory.CreateDirectory(templates)
        Directory.CreateDirectory(prefs)
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Registry.SetValue(Key, "LGPTemplatesDir", templates)
        Registry.SetValue(Key & "\Selledor\10.0", "LGPMastersDir", prefs)
        Registry.SetValue(Key & "\Selledor\10.0", "GCL_OnlinePath", here)
        Registry.SetValue(Key & "\Selledor\10.0", "Q2", New Selledor.Simple3Des("<ENCRYPTION_KEY>").EncryptData("Selledor installer"))
        Directory.CreateDirectory(masters)
        If Directory.Exists(here & "Masters") Then FileIO.FileSystem.CopyDirectory(here & "Masters", masters, True)
        Console.WriteLine("Installed Selledor 10.0 in " & masters)
    End Sub

    Sub InstallProduct(name As String, major As Integer, minor As String, addinFile As String)
        Using key = Registry.LocalMachine.CreateSubKey(ManagerKey & name)
            key.SetValue("Major Version", major)
            key.SetValue("Minor Version", minor)
            key.SetValue("ProductAddin", addinFile)
            key.SetValue("LoadBehavior", 3)
            key.SetValue("ProductMasters", 3)
            key.SetValue("ProductIcon", name & ".ico")
        End Using
        Dim folder = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "/Contoso Media/" & name & "/" & major & ".0/"
        Directory.CreateDirectory(folder & "Addins")
        File.WriteAllText(folder & "Addins/" & addinFile, name)
        For Each collection In {"Default", "Writers"}
            Directory.CreateDirectory(folder & "MASTER/" & collection)
            File.WriteAllText(folder & "MASTER/" & collection & "/" & collection & ".pptx", collection)
        Next
        Console.WriteLine("Installed " & name & " " & major & "." & minor & " in " & folder)
    End Sub
End Module
