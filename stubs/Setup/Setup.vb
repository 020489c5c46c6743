' Stand-in for the publisher's installers. For each product named as name:major:minor:addinfile
' (default selledor:10:1:Selledor.vsto) it writes the add-in manager's machine key and lays out
' the product folder under Program Files with its add-in file and MASTER collections.
Imports System.IO
Imports Microsoft.Win32

Module Setup
    Const ManagerKey As String = "Software\Contoso Media\Add-in Manager PPT\"

    Sub Main(args As String())
        If args.Length = 0 Then args = {"selledor:10:1:Selledor.vsto"}
        For Each arg In args
            Dim p = arg.Split(":"c)
            InstallProduct(p(0), CInt(p(1)), p(2), p(3))
        Next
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
