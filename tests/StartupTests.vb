Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Selledor

''' <summary>
''' Each test installs the add-in, points the files-folder registry value at a fresh temp folder,
''' then checks registry values, loaded preferences and messages after restarts and licence checks.
''' </summary>
Public Class StartupTests
    Implements IDisposable

    ''' <summary>
    ''' Key is the product subkey under the current user; Product is the same path in the full form
    ''' that Registry.GetValue and SetValue take.
    ''' </summary>
    Const Key As String = "SOFTWARE\Selrirex\Selledor\10.0", Product As String = "HKEY_CURRENT_USER\" & Key
    ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Dim unused = Host.Window
        Setup.InstallSelledor()
        Directory.CreateDirectory(Work)
        ' LGPFilesDir points at Work, so folders the add-in derives from it land inside Work and
        ' are deleted with it.
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Selrirex", "LGPFilesDir", Work)
        Dialogs.Seen.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Work, True)
        ' The preference file lives in the folder named by LGPMastersDir; deleting it keeps one
        ' test's saved preferences from reaching the next.
        File.Delete(Registry.GetValue(Product, "LGPMastersDir", "") & ThisAddin.gPrefFile)
    End Sub

    Private Shared Sub Delete(subKey As String, ParamArray names As String())
        ' CreateSubKey opens the key or creates it; DeleteValue with False ignores names that are
        ' already missing.
        Using k = Registry.CurrentUser.CreateSubKey(subKey)
            For Each name In names
                k.DeleteValue(name, False)
            Next
        End Using
    End Sub

    Private Shared Function Value(name As String) As Object
        Return Registry.GetValue(Product, name, Nothing)
    End Function

    ''' <summary>Runs action answering each window with the next button named (closing it when none is left).</summary>
    Private Shared Sub Answer(action As Action, ParamArray buttons As String())
        Dim i = 0
        Dialogs.Answering(Sub(f)
                              If i < buttons.Length Then Dialogs.Click(f, buttons(i)) Else f.Close()
                              ' The lambda captures i, so it advances across successive windows
                              ' rather than resetting for each one.
                              i += 1
                          End Sub, action)
    End Sub

    <Fact>
    Public Sub StartWritesDefaultsForNewKeyAndRewritesThemWithoutFirstUpgradeDate()
        ' With the whole key removed, the restart writes defaults: FirstUpgradeDate is yesterday,
        ' LaunchCount is 0 and LastUpgradeVersion is the add-in assembly's version.
        Registry.CurrentUser.DeleteSubKeyTree(Key, False)
        Answer(Sub() Host.Restart("Selledor"))
        Assert.Equal(Date.Today.AddDays(-1).ToShortDateString(), Value("FirstUpgradeDate"))
        Assert.Equal(0, Value("LaunchCount"))
        Assert.Equal("Trial License", Value("LicenseType"))
        Assert.Equal("Test Version", Value("ProductKey"))
        Assert.Equal(GetType(ThisAddin).Assembly.GetName().Version.ToString(), Value("LastUpgradeVersion"))

        ' Changed values plus a missing FirstUpgradeDate make the next start rewrite all defaults:
        ' LaunchCount goes from 7 back to 0 and LicenseType from Other to the trial value, with no
        ' message shown and the first-click flag set.
        Registry.SetValue(Product, "LaunchCount", 7)
        Registry.SetValue(Product, "LicenseType", "Other")
        Delete(Key, "FirstUpgradeDate")
        Answer(Sub() Host.Restart("Selledor"))
        Assert.Equal(Date.Today.AddDays(-1).ToShortDateString(), Value("FirstUpgradeDate"))
        Assert.Equal(0, Value("LaunchCount"))
        Assert.Equal("Trial License", Value("LicenseType"))
        Assert.True(Ribbon2.FirstTimeRibbonClick)
        Assert.Empty(Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub LoadVariablesTakesPreferenceFileOrWorkingFolder()
        Dim prefs = Value("LGPMastersDir") & ThisAddin.gPrefFile
        ' Each line is name|value. The save location is read with a trailing backslash, so
        ' Work/Out comes back as Work/Out\.
        File.WriteAllLines(prefs, {"SlideFrame|False", "ControlCopyright|(c) Us", "ControlRevDate|1 May", "ControlLogoFile|logo.png", "ControlSaveLoc|" & Work & "/Out", "ControlUpdates|Never"})
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Assert.Equal({"False", "(c) Us", "1 May", "logo.png", "Never"}, {ThisAddin.uPrefSlideFrame, ThisAddin.uPrefCopyright, ThisAddin.uPrefRevDate, ThisAddin.uPrefLogoFile, ThisAddin.uPrefUpdates})
        Assert.Equal(Work & "/Out\", ThisAddin.selledorDirectory)

        ' Without the file, the working folder falls back to a subfolder of Work, and the masters
        ' folder is created.
        File.Delete(prefs)
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Assert.Equal(Work & "\Selledor\", ThisAddin.selledorDirectory)
        Assert.True(Directory.Exists(ThisAddin.zPfMstr))
        Assert.Empty(Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub LoadVariablesFailsWithoutTemplatesFolder()
        ' Without the templates folder value, LoadVariables returns False after exactly one error
        ' message.
        Delete("SOFTWARE\Selrirex", "LGPTemplatesDir")
        Dim ok = True
        Answer(Sub() ok = Selledor.Globals.ThisAddin.LoadVariables())
        Assert.False(ok)
        Assert.StartsWith("Selledor|Unexpected Error during initialization", Dialogs.Seen.Single())
    End Sub

    <Fact>
    Public Sub FirstCheckShowsHelpRunsWizardAndRefuses()
        ' With no registration values, ProductInit shows the help text once, sets RegFirst and
        ' RegAct to 1, refuses, and leaves the product unlicensed.
        Delete(Key, "Reg", "RegFirst", "Date")
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Dim ok = True
        Answer(Sub() ok = ProductInit())
        Assert.False(ok)
        Assert.StartsWith(Resources.ResourceStrings.frmFirstLoad_Help & "|", Dialogs.Seen.Single())
        Assert.Equal(1, Value("RegFirst"))
        Assert.Equal(1, Value("RegAct"))
        Assert.False(ThisAddin.ProductIsLicensed)
    End Sub

    <Fact>
    Public Sub LaterCheckRunsWizardAndRefusesWithoutDate()
        ' With RegFirst already 1, the check shows no message, sets RegAct to 0, writes no Date
        ' and refuses.
        Delete(Key, "Reg", "Date")
        Registry.SetValue(Product, "RegFirst", 1)
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Dim ok = True
        Answer(Sub() ok = ProductInit())
        Assert.False(ok)
        Assert.Empty(Dialogs.Seen)
        Assert.Equal(0, Value("RegAct"))
        Assert.Null(Value("Date"))
        Assert.False(Ribbon2.addinRegisteredOk)
    End Sub

    <Fact>
    Public Sub FirstRibbonClickAsksFolderChecksAndRefusesWhileAboutOpens()
        ' No files folder and no registration: the first ribbon command asks to confirm a folder
        ' (Yes), stores My Documents as LGPFilesDir, and then refuses with the not-registered
        ' notice (OK).
        Delete("SOFTWARE\Selrirex", "LGPFilesDir")
        Delete(Key, "Reg", "Date")
        Registry.SetValue(Product, "RegFirst", 1)
        Answer(Sub() Host.Restart("Selledor"))
        Dim ribbon As New Ribbon2()
        Answer(Sub() ribbon.OnCount(Nothing), "Yes", "OK")
        ' The titler button is found on the ribbon by name and clicked through its protected
        ' OnClick; it gives the same refusal, while About still opens, making four messages in
        ' all.
        Dim titler = Dialogs.All(Host.Window.Ribbon).Single(Function(c) c.Name = "zAPPs508Titler")
        Answer(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(titler, {EventArgs.Empty}), "OK")
        Answer(Sub() ribbon.OnAbout(Nothing), "OK")
        Assert.Equal(4, Dialogs.Seen.Count)
        Assert.Contains(Resources.ResourceStrings.thisaddin_FolderLocation_Confirm, Dialogs.Seen(0))
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Selrirex", "LGPFilesDir", Nothing))
        Assert.StartsWith("Selledor|Selledor is not registered, so this command cannot run.", Dialogs.Seen(1))
        Assert.Equal(Dialogs.Seen(1), Dialogs.Seen(2))
        Assert.StartsWith("About Selledor|", Dialogs.Seen(3))
    End Sub

    <Fact>
    Public Sub PreferencesSavedInTheirWindowAreReadByLoadVariables()
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Selledor.Globals.ThisAddin.SetUserPref()
        Dim f = Application.OpenForms.OfType(Of frmUserPref)().Single()
        Dim boxes = Dialogs.All(f).OfType(Of TextBox)().ToList()
        boxes(1).Text = "(c) Us"
        boxes(5).Text = "Never"
        ' Save writes the values and closes the window; LoadVariables then reads them back.
        Dialogs.Click(f, "Save")
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Assert.Equal({"(c) Us", "Never"}, {ThisAddin.uPrefCopyright, ThisAddin.uPrefUpdates})
        Assert.Empty(Application.OpenForms.OfType(Of frmUserPref)())
    End Sub

    <Fact>
    Public Sub ImportDataSelectsSelledorTab()
        ' Another tab is put first and selected, so the check proves ImportData switches tabs; the
        ' tab is removed afterwards.
        Dim other As New TabPage("Home") With {.Name = "Home"}
        Host.Window.Ribbon.TabPages.Insert(0, other)
        Host.Window.Ribbon.SelectedTab = other
        Host.Window.COMAddIns("Selledor").ImportData()
        Assert.Equal("SelledorSolo", Host.Window.Ribbon.SelectedTab.Name)
        Host.Window.Ribbon.TabPages.Remove(other)
    End Sub

    <Fact>
    Public Sub EachFormOpensWithoutResourceError()
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Dim forms As Func(Of Form)() = {Function() New frmHelp(), Function() New frmAbout(), Function() New frmUserPref(), Function() New frmDemoMsg(),
            Function() New frmWordExists(), Function() New frmProgress(), Function() New frmSlidePicInsert(), Function() New frmAccessibility(),
            Function() New frmCounts(), Function() New frmSlideExtract(), Function() New frmSlideLanguage(), Function() New frmSlidePicLink(),
            Function() New frmSlidePicSave(), Function() New frmSlideTranslation(), Function() New frmTags()}
        ' A new presentation with a selected slide lets forms that need a selection open. Answer
        ' closes each dialog, so one message per form, with no error boxes, makes Seen's count
        ' equal the number of forms.
        Dim pres = Host.Window.App.Presentations.Add()
        pres.Slides.AddSlide(1).Select()
        For Each make In forms
            Answer(Sub() make().ShowDialog())
        Next
        pres.Close()
        Assert.Equal(forms.Length, Dialogs.Seen.Count)
    End Sub
End Class
