Imports Microsoft.Win32

''' <summary>
''' Each test gets a fresh instance, so the constructor and Dispose bracket every test with a wipe
''' of the registry keys and folders it touches; Install fakes the machine-wide setup that
''' Host.Restart("ZalteRen") reads, and the asserts check the per-user values and files it produces.
''' </summary>
Public Class ZalteRenTests
    Implements IDisposable

    Const Manager As String = "Software\Contoso Media\Add-in Manager PPT"
    ''' <summary>
    ''' Registry.GetValue and Registry.SetValue need the full key name including the hive, unlike
    ''' the Registry.CurrentUser calls that take a relative path.
    ''' </summary>
    Const User As String = "HKEY_CURRENT_USER\Software\Contoso Media"
    ReadOnly AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\"
    ReadOnly ProgramFiles As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "\Contoso Media\"

    Public Sub New()
        ' Runs cleanup before the test too, so leftovers from an aborted earlier run cannot leak
        ' into this one.
        Dispose()
        ' Reads Host.Window only for its side effect; the value is discarded.
        Dim unused = Host.Window
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.LocalMachine.DeleteSubKeyTree(Manager, False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\Contoso Media", False)
        ' Covers only the two products used in most tests; the selledor test deletes its own
        ' folder in its Finally block.
        For Each d In {AppData & "Contoso Media", ProgramFiles & "zrsolo", ProgramFiles & "zrquiz"}
            If Directory.Exists(d) Then Directory.Delete(d, True)
        Next
    End Sub

    ''' <summary>Lays out a product as its installer does; the add-in file only when withAddin.</summary>
    Private Sub Install(name As String, major As Integer, minor As String, masters As Integer, withAddin As Boolean)
        ' The values written here are what the tests observe at start-up: the major version names
        ' the "N.0" folders, the minor version comes back as AppVersion, and a masters count of 3
        ' is the case that copies collections.
        Using key = Registry.LocalMachine.CreateSubKey(Manager & "\" & name)
            key.SetValue("Major Version", major)
            key.SetValue("Minor Version", minor)
            key.SetValue("ProductAddin", name & ".ppam")
            key.SetValue("LoadBehavior", 3)
            key.SetValue("ProductMasters", masters)
            key.SetValue("ProductIcon", name & ".ico")
        End Using
        ' For example, zrsolo with major 10 gives ProgramFiles\Contoso Media\zrsolo\10.0\.
        Dim folder = ProgramFiles & name & "\" & major & ".0\"
        Directory.CreateDirectory(folder & "Addins")
        If withAddin Then File.WriteAllText(folder & "Addins\" & name & ".ppam", "")
        Directory.CreateDirectory(folder & "MASTER\Default")
        ' The distinct "default" text lets a later test tell a fresh copy from an edited or
        ' carried-over file.
        File.WriteAllText(folder & "MASTER\Default\quiz.pptx", "default")
    End Sub

    Private Function UserValue(path As String, name As String) As Object
        ' Returns Nothing when the key or value is absent, which the tests rely on with
        ' Assert.Null.
        Return Registry.GetValue(User & path, name, Nothing)
    End Function

    Private Function Master(name As String, major As Integer) As String
        ' Master("zrquiz", 4) gives AppData\Contoso Media\zrquiz\4.0\MASTER\.
        Return AppData & "Contoso Media\" & name & "\" & major & ".0\MASTER\"
    End Function

    <Fact>
    Public Sub StartWritesUserValuesLoadsAddinsAndCopiesCollections()
        Install("zrsolo", 10, "3", 3, True)
        Install("zrquiz", 5, "2", 3, False)
        ' zrquiz was installed without its add-in file, yet this entry is registered anyway; the
        ' last assert expects start-up to remove it.
        Dim stale = Host.Window.App.AddIns.Add(ProgramFiles & "zrquiz\5.0\Addins\zrquiz.ppam")
        ' A Writers collection under the older major 4 that should be carried into 5.0.
        Directory.CreateDirectory(Master("zrquiz", 4) & "Writers")
        File.WriteAllText(Master("zrquiz", 4) & "Writers\mine.pptx", "prior")

        Host.Restart("ZalteRen")

        Assert.Equal("16.0", UserValue("", "OfficeVersion"))
        Assert.EndsWith("\Documents\", UserValue("", "zPath"))
        Assert.Equal(AppData & "Microsoft\Templates\", UserValue("", "zUserTemplates"))
        Assert.Equal(AppData & "Contoso Media\zrsolo\10.0\", UserValue("\zrsolo\10.0", "DORLETOR_MasterPath"))
        Assert.Equal(ProgramFiles & "zrsolo\10.0\QLM\Release\", UserValue("\zrsolo\10.0", "DORLETOR_OnlinePath"))
        Assert.True(File.Exists(Master("zrsolo", 10) & "Default\quiz.pptx"))
        ' Writers is seeded from MASTER\Default of the installed product.
        Assert.True(File.Exists(Master("zrsolo", 10) & "Writers\quiz.pptx"))
        Assert.Equal("3", UserValue("\zrsolo\10.0", "AppVersion"))
        Assert.Equal(1, UserValue("\zrsolo\10.0", "zConvert"))
        Dim loaded = Host.Window.App.AddIns("zrsolo")
        Assert.Equal(Microsoft.Office.Core.MsoTriState.msoTrue, loaded.Loaded)
        Assert.Equal(Microsoft.Office.Core.MsoTriState.msoTrue, loaded.AutoLoad)

        Assert.True(File.Exists(Master("zrquiz", 5) & "Writers\mine.pptx"))
        Assert.DoesNotContain(stale, Host.Window.App.AddIns)
    End Sub

    <Fact>
    Public Sub ProductNamedSelledorGetsDocumentsFolderButNoWriters()
        Install("selledor", 10, "1", 3, True)
        Try
            Host.Restart("ZalteRen")
            Assert.True(Directory.Exists(UserValue("", "zPath") & "DORLETOR Selledor\"))
            Assert.False(Directory.Exists(Master("selledor", 10) & "Writers"))
            Assert.Equal("1", UserValue("\selledor\10.0", "AppVersion"))
            ' Unlike zrsolo, selledor gets no zConvert value.
            Assert.Null(UserValue("\selledor\10.0", "zConvert"))
        Finally
            ' Dispose does not clean this product, so it is removed here even if an assert fails.
            Directory.Delete(ProgramFiles & "selledor", True)
        End Try
    End Sub

    <Fact>
    Public Sub MastersOtherThanThreeCopyNothing()
        ' A masters count of 1 still writes the path values but creates no MASTER folder.
        Install("zrquiz", 5, "2", 1, True)
        Host.Restart("ZalteRen")
        Assert.NotNull(UserValue("\zrquiz\5.0", "DORLETOR_MasterPath"))
        Assert.False(Directory.Exists(Master("zrquiz", 5)))
    End Sub

    <Fact>
    Public Sub UnchangedMinorKeepsConvertFlagAndCollections()
        Install("zrquiz", 5, "2", 3, True)
        Host.Restart("ZalteRen")
        ' Simulates the user clearing the flag and editing a collection; the same minor "2" on
        ' restart must leave both untouched.
        Registry.SetValue(User & "\zrquiz\5.0", "zConvert", 0)
        File.WriteAllText(Master("zrquiz", 5) & "Writers\quiz.pptx", "edited")

        Host.Restart("ZalteRen")

        Assert.Equal(0, UserValue("\zrquiz\5.0", "zConvert"))
        Assert.Equal("edited", File.ReadAllText(Master("zrquiz", 5) & "Writers\quiz.pptx"))
    End Sub

    <Fact>
    Public Sub NewMajorStartsFreshPathsAndIgnoresOlderPriorMajors()
        Install("zrquiz", 5, "2", 3, True)
        Host.Restart("ZalteRen")
        ' Removes the 5.0 registration so only major 7 is installed when start-up runs again.
        Registry.LocalMachine.DeleteSubKeyTree(Manager, False)
        Install("zrquiz", 7, "0", 3, True)

        Host.Restart("ZalteRen")

        Assert.Equal(AppData & "Contoso Media\zrquiz\7.0\", UserValue("\zrquiz\7.0", "DORLETOR_MasterPath"))
        Assert.Equal("default", File.ReadAllText(Master("zrquiz", 7) & "Writers\quiz.pptx"))
        Assert.Equal(1, UserValue("\zrquiz\7.0", "zConvert"))
    End Sub

    <Fact>
    Public Sub WithoutManagerKeyNothingIsWritten()
        Host.Restart("ZalteRen")
        ' With no manager key present, start-up must not even create the per-user root key.
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Contoso Media"))
    End Sub
End Class
