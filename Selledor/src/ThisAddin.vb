' Acts as the PowerPoint add-in's host class: VSTO constructs it, Initialize wires up the host
' application, the task pane collection and Globals, and FinishInitialization raises Startup,
' which sets the UI culture and seeds per-user registry values. Shared fields hold registry paths,
' file names and folder paths. LoadVariables fills many of them in after making sure a working
' folder exists, and other parts of the program read them. The public zAPPs and Tag methods open
' forms or walk the active presentation's slides, tags and shapes. Handlers on oPP7 keep the
' ribbon timer and the document layout task pane in step with the presentation.
Imports System.Security.Permissions
Imports System.Globalization
Imports System.Threading
Imports Resources

Imports Office = Microsoft.Office.Core
Imports PP = Microsoft.Office.Interop.PowerPoint

<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObject(0)>
<PermissionSet(SecurityAction.Demand, Name:="FullTrust")>
Public NotInheritable Class ThisAddin
    Inherits Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Publisher, ProductName and ProductVersion are joined below into every registry path the
    ''' class uses, so changing one moves all the per-user settings to a new key.
    ''' </summary>
    Public Shared Publisher As String = "Selrirex"
    Public Shared ProductName As String = "Selledor"
    Public Shared ProductVersion As String = "10.0"
    Public Shared PriorVersion As String = "9.0"
    Public Shared ProductTemplate As String = "pptxTemplates"

    ''' <summary>
    ''' Registry.GetValue and SetValue need the hive spelled out. HKEY_CU is the publisher-level
    ''' key, where LoadVariables keeps the folder choices shared across product versions.
    ''' </summary>
    Public Shared HKEY_CU As String = "HKEY_CURRENT_USER\SOFTWARE\" & Publisher
    Public Shared HKEY_CU_Prod As String = HKEY_CU & "\" & ProductName
    ''' <summary>
    ''' Registry.GetValue and SetValue need the full hive name. This gives
    ''' "HKEY_CURRENT_USER\SOFTWARE\Selrirex\Selledor\10.0".
    ''' </summary>
    Public Shared HKEY_CU_Path As String = HKEY_CU & "\" & ProductName & "\" & ProductVersion
    ''' <summary>
    ''' Points at the same key as HKEY_CU_Path, so license values and version values share one
    ''' registry key.
    ''' </summary>
    Public Shared HKEY_CU_LicPath As String = HKEY_CU_Path
    ''' <summary>
    ''' Same layout as HKEY_CU_Path but ends in PriorVersion, giving the previous version's key
    ''' under the same product key.
    ''' </summary>
    Public Shared HKEY_CU_PriorPath As String = HKEY_CU_Prod & "\" & PriorVersion
    ''' <summary>
    ''' HKEY_CU_Office ends with a backslash and HKEY_CU_PPT starts with one, so joining them needs
    ''' an Office version segment in between.
    ''' </summary>
    Public Shared HKEY_CU_Office As String = "HKEY_CURRENT_USER\Software\Microsoft\Office\"
    Public Shared HKEY_CU_PPT As String = "\PowerPoint\Addins\"

    Public Shared ControlFreak As String = "{8D300301-F9CF-48FD-B9F2-771ADBDD5F96}"
    Public Shared zCtrlFile As String = "Controls.bin"
    Public Shared zWfile As String = "Selledor.doc"
    Public Shared zWorkDoc As String = "SelledorWorkDoc"
    Public Shared strCurTyp As String = "CurType.dat"
    Public Shared strCurFor As String

    Public Shared LGPIni As String = "LGP.xyz"
    Public Shared LGPPref As String = "LGPPref.xyz"
    Public Shared gPrefFile As String = "gPrefFile.xyz"
    Public Shared uPrefSlideFrame As String = "SlideFrame|True"
    Public Shared uPrefCopyright As String = "ControlCopyright/Text/True"
    Public Shared uPrefRevDate As String = "SlideFrame|True"
    Public Shared uPrefLogoFile As String = Nothing
    Public Shared uPrefSaveFile As String = Nothing
    Public Shared uPrefUpdates As String = "MenuTaskPanes"
    Public Shared sFile As String = "CurType.dat"
    ''' <summary>
    ''' SpecialFolder.Personal is the same folder as MyDocuments. selledorDirectory is only a
    ''' default here; LoadVariables replaces it with the user's chosen folder.
    ''' </summary>
    Public Shared MyDocs As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    Public Shared selledorDirectory As String = MyDocs & "\Selledor\"
    Public Shared CommonSubPath As String = Nothing
    Public Shared GCL As String = Nothing
    Public Shared LocalRegistry As String = Nothing
    Public Shared MasterRegistry As String = Nothing
    Public Shared OfficeAppNumber As String = Nothing
    Public Shared OfficeName As String = Nothing
    Public Shared OfficeVersion As String = Nothing
    Public Shared ActualVersion As String = Nothing
    Public Shared PrdPref As String = Nothing
    Public Shared ProductFullName As String = Nothing
    Public Shared ProductType As String = Nothing
    Public Shared InstallType As String = Nothing
    Public Shared UserDeskTop As String = Nothing
    Public Shared UserTemplates As String = String.Empty
    Public Shared VersionNumber As String = Nothing
    Public Shared zActivated As String = Nothing
    Public Shared zLicense As String = Nothing
    Public Shared zPfCntrl As String = Nothing
    Public Shared zPfMstr As String = Nothing
    Public Shared pfMstBase As String = Nothing
    Public Shared pfMstDefault As String = Nothing
    Public Shared pfMstUser As String = Nothing
    Public Shared pfMstWork As String = Nothing
    Public Shared pfLibrarian As String = Nothing
    Public Shared pfSupport As String = Nothing
    Public Shared pfTemplates As String = Nothing
    Public Shared zPfSerial As String = Nothing
    Public Shared LGP_BlockIcons As String
    Public Shared LGP_ElementIcons As String
    Public Shared AppData As String = Nothing
    Public Shared GclLibrary As String = Nothing
    Public Shared GclLibrVer As String = Nothing
    Public Shared LGPMasters As String = Nothing
    ''' <summary>
    ''' Evaluated once, when the shared fields are first initialized; LoadVariables assigns it again
    ''' from the same resource string.
    ''' </summary>
    Public Shared LGPDefault As String = ResourceStrings.pane_Collection_Default & "\"

    ''' <summary>
    ''' Assigning Nothing to an Integer gives 0, and to a Boolean gives False, so these value-type
    ''' fields start at their defaults, not at a null.
    ''' </summary>
    Public Shared RegularVersion As Integer = Nothing

    Public Shared ValidKeyPrefix As String = Nothing
    Public Shared SKUid As String = Nothing
    Public Shared PBKey As String = Nothing
    Public Shared PreviewId As String = Nothing
    Public Shared LayoutId As String = Nothing
    Public Shared PrimaryDrive As String = Nothing

    Public Shared initErrReturn As Integer = Nothing
    Public Shared zAPPsBack As Boolean = Nothing
    Public Shared zAPPsBlvl As String = Nothing
    Public Shared ProductIsLicensed As Boolean = Nothing
    Public Shared PerpetualLicense As Boolean = Nothing

    Public Shared Ctrl01_PD As String = Nothing
    Public Shared Ctrl02_SN As String = Nothing
    Public Shared Ctrl03_AT As String = Nothing
    Public Shared Ctrl04_PB As String = Nothing
    Public Shared Ctrl05_CR As String = Nothing
    Public Shared Ctrl06_ST As String = Nothing
    Public Shared Ctrl07_OS As String = Nothing
    Public Shared Ctrl08_WD As String = Nothing
    Public Shared Ctrl09_PP As String = Nothing
    Public Shared Ctrl10_XL As String = Nothing
    Public Shared Ctrl11_OL As String = Nothing
    Public Shared ProdSerial As String = Nothing
    Public Shared MachineAddr As String = Nothing
    Public Shared ProdStatus As String = Nothing
    Public Shared ActDate As String = Nothing
    Public Shared RegDate As String = Nothing

    ''' <summary>
    ''' Stays unassigned until Startup sets it to Application, so none of the oPP7 event handlers
    ''' below fire before then.
    ''' </summary>
    Dim WithEvents oPP7 As PP.Application

    ''' <summary>
    ''' Shared initializers run once, in declaration order, so these joins use the uPref defaults
    ''' declared above and ignore later changes made by LoadVariables. For example, uCtrl03_SF
    ''' becomes "SlideFrame|SlideFrame|True", and uCtrl06_LF becomes "ControlLogoFile|" because
    ''' Nothing joins as empty.
    ''' </summary>
    Public Shared uCtrl03_SF As String = "SlideFrame" & "|" & uPrefSlideFrame
    Public Shared uCtrl04_CR As String = "ControlCopyright" & "|" & uPrefCopyright
    Public Shared uCtrl05_RD As String = "ControlRevDate" & "|" & uPrefRevDate
    Public Shared uCtrl06_LF As String = "ControlLogoFile" & "|" & uPrefLogoFile
    Public Shared uCtrl07_SL As String = "ControlSaveLoc" & "|" & uPrefSaveFile
    Public Shared uCtrl08_UP As String = "ControlUpdates" & "|" & uPrefUpdates
    Public Shared RejectedTerms As Boolean = False

    ''' <summary>
    ''' Runs from OnStartup, which FinishInitialization calls after Initialize has set Application
    ''' and Globals. Any exception is shown in a message box and then swallowed, so the add-in keeps
    ''' loading.
    ''' </summary>
    Private Sub ThisAddIn_Startup() Handles Me.Startup
        Try
            ' LanguageSettings returns the Office interface language as a locale ID. Setting the
            ' thread's UI culture to it makes culture-dependent lookups on this thread follow
            ' Office's language; a result of 0 leaves the culture as it was.
            Dim cultureNumber As Integer = Application.LanguageSettings(Office.MsoAppLanguageID.msoLanguageIDUI)
            If cultureNumber <> 0 Then
                Thread.CurrentThread.CurrentUICulture = New CultureInfo(cultureNumber)
            End If

            oPP7 = Application

            ' A missing version key means this version has never run for this user, so the key is
            ' created and seeded with a trial license, a zero launch count and a first-upgrade
            ' date.
            If My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\" & Publisher & "\" & ProductName & "\" & ProductVersion) Is Nothing Then
                My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\" & Publisher & "\" & ProductName & "\" & ProductVersion)
                ' Stores yesterday's date as a short date string in the current culture's format,
                ' so anything that reads it back must parse it in the same culture.
                My.Computer.Registry.SetValue(HKEY_CU_Path, "FirstUpgradeDate", Date.Today.AddDays(-1.0).ToShortDateString)
                My.Computer.Registry.SetValue(HKEY_CU_Path, "LaunchCount", 0)
                My.Computer.Registry.SetValue(HKEY_CU_Path, "LicenseType", "Trial License")
                My.Computer.Registry.SetValue(HKEY_CU_Path, "ProductKey", "Test Version")
            End If

            ' Covers the case where the key exists but FirstUpgradeDate is missing. GetValue then
            ' returns the Nothing default, and the same four values are written again.
            If My.Computer.Registry.GetValue(HKEY_CU_Path, "FirstUpgradeDate", Nothing) = Nothing Then
                My.Computer.Registry.SetValue(HKEY_CU_Path, "FirstUpgradeDate", Date.Today.AddDays(-1.0).ToShortDateString)
                My.Computer.Registry.SetValue(HKEY_CU_Path, "LaunchCount", 0)
                My.Computer.Registry.SetValue(HKEY_CU_Path, "LicenseType", "Trial License")
                My.Computer.Registry.SetValue(HKEY_CU_Path, "ProductKey", "Test Version")
            End If

            ' Set the LastUpgradeVersion to this (new) version... we don't know what the prior version was
            If String.IsNullOrEmpty(My.Computer.Registry.GetValue(HKEY_CU_Path, "LastUpgradeVersion", Nothing)) Then
                My.Computer.Registry.SetValue(HKEY_CU_Path, "LastUpgradeVersion", My.Application.Info.Version.ToString)
            End If

            Ribbon2.FirstTimeRibbonClick = True

        Catch ex As Exception
            ' Trap errors and display them
            MessageBox.Show(ex.Message, ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the shared path fields and reads the preference file. Any runtime error jumps to
    ''' Err_Handle, which shows a message and returns False; a normal run falls through the same
    ''' label with Err.Number at 0 and returns True.
    ''' </summary>
    Public Function LoadVariables() As Boolean
        On Error GoTo Err_Handle

        OfficeAppNumber = "15"
        CommonSubPath = "\" & Publisher & "\" & ProductName & "\" & ProductVersion & "\"

        Dim docsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' LGPFilesDir lives at the publisher level (HKEY_CU), not under the version key, so the
        ' folder choice carries over to other versions.
        Dim defaultLocation As String = My.Computer.Registry.GetValue(HKEY_CU, "LGPFilesDir", Nothing)
        ' Loops until defaultLocation names a folder that exists. If the stored folder is missing,
        ' or the user cancels the picker, the value is cleared and the prompt appears again, so
        ' the method does not return until an existing folder is chosen.
        While True
            If defaultLocation = Nothing Then
                Dim result = MessageBox.Show(ResourceStrings.thisaddin_FoldersLocation & vbLf & vbLf & docsPath & vbLf & vbLf &
                    ResourceStrings.thisaddin_FolderLocation_Confirm, ResourceStrings.cMsg_Confirm & " " & ResourceStrings.cMsg_Initializing & " " & ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Select Case result
                    Case Windows.Forms.DialogResult.Yes
                        defaultLocation = docsPath
                        My.Computer.Registry.SetValue(HKEY_CU, "LGPFilesDir", defaultLocation)
                    Case Windows.Forms.DialogResult.No
                        Dim fDialog As Microsoft.Office.Core.FileDialog = oPP7.FileDialog(Microsoft.Office.Core.MsoFileDialogType.msoFileDialogFolderPicker)
                        With fDialog
                            .Title = ResourceStrings.frmPreferences_SelectFolder
                            .InitialFileName = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                            .AllowMultiSelect = False
                            ' Show returns 0 when the picker is cancelled. defaultLocation then
                            ' stays Nothing, Directory.Exists fails, and the loop asks again.
                            If .Show <> 0 Then
                                defaultLocation = .SelectedItems(1)
                                My.Computer.Registry.SetValue(HKEY_CU, "LGPFilesDir", defaultLocation)
                            End If
                        End With
                End Select
            End If
            If System.IO.Directory.Exists(defaultLocation) Then Exit While
            defaultLocation = Nothing
        End While

        ' A trailing backslash is added here and removed again after the Program Files paths are
        ' built. For example, "D:\Work" becomes "D:\Work\" and later goes back to "D:\Work".
        If defaultLocation.EndsWith("\") = False Then defaultLocation = defaultLocation & "\"

        PrdPref = "ControlPreferences"
        ' CommonSubPath is "\Selrirex\Selledor\10.0\", so the masters live under the 32-bit Program
        ' Files folder at ...\Selrirex\Selledor\10.0\Masters\.
        zPfMstr = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & CommonSubPath & "Masters\"
        UserDeskTop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\"
        UserTemplates = My.Computer.Registry.GetValue(HKEY_CU, "LGPTemplatesDir", Nothing)
        If UserTemplates.EndsWith("\") = False Then UserTemplates = UserTemplates & "\"
        ' The same Program Files base as zPfMstr but without "Masters\", so it points at the
        ' version folder itself.
        zPfSerial = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & CommonSubPath
        pfMstBase = zPfMstr & "01_Base\"
        ' Reassigned from the resource string at this call, so the value read now is used in place
        ' of the one captured when the shared fields were initialized.
        LGPDefault = ResourceStrings.pane_Collection_Default & "\"
        pfMstDefault = zPfMstr & LGPDefault
        pfMstUser = zPfMstr & "03_Personal\"
        pfMstWork = zPfMstr & "04_MyWork\"
        pfSupport = zPfMstr & "02_Supplemental\"
        pfTemplates = zPfMstr & "pptxTemplates\"

        GCL = Publisher

        ' Drops the last character, which is the backslash added above, before "\" and the product
        ' name are appended. A chosen drive root "D:\" becomes "D:", so selledorDirectory ends up
        ' as "D:\" plus the product name plus "\".
        defaultLocation = Left(defaultLocation, Len(defaultLocation) - 1)
        Replace(defaultLocation, "\\", "\")

        selledorDirectory = defaultLocation & "\" & ProductName & "\"
        ' LGPMastersDir is read from the version key, unlike LGPFilesDir and LGPTemplatesDir,
        ' which are read from the publisher key.
        LGPMasters = My.Computer.Registry.GetValue(HKEY_CU_Path, "LGPMastersDir", Nothing)

        If System.IO.File.Exists(LGPMasters & gPrefFile) Then
            ' Each line is "Key|value". The number passed to Remove is the length of the key plus
            ' its pipe. For example, "ControlCopyright|Text/True" loses 17 characters and leaves
            ' "Text/True". Lines with other keys are ignored, and a repeated key overwrites the
            ' earlier value.
            For Each item As String In System.IO.File.ReadAllLines(LGPMasters & gPrefFile)
                If item.StartsWith("SlideFrame|") Then
                    uPrefSlideFrame = item.Remove(0, 11)
                ElseIf item.StartsWith("ControlCopyright|") Then
                    uPrefCopyright = item.Remove(0, 17)
                ElseIf item.StartsWith("ControlRevDate|") Then
                    uPrefRevDate = item.Remove(0, 15)
                ElseIf item.StartsWith("ControlLogoFile|") Then
                    uPrefLogoFile = item.Remove(0, 16)
                ElseIf item.StartsWith("ControlSaveLoc|") Then
                    uPrefSaveFile = item.Remove(0, 15)
                ElseIf item.StartsWith("ControlUpdates|") Then
                    uPrefUpdates = item.Remove(0, 15)
                End If
            Next

            ' In Visual Basic, comparing a String with Nothing is also true for an empty string,
            ' so both a missing and a blank ControlSaveLoc line fall back to selledorDirectory.
            If uPrefSaveFile = Nothing Then
                uPrefSaveFile = selledorDirectory
            End If

            If uPrefSaveFile.EndsWith("\") = False Then uPrefSaveFile = uPrefSaveFile & "\"
            ' The working folder is replaced by the saved location only when the preference file
            ' exists. Otherwise it stays defaultLocation plus "\Selledor\".
            selledorDirectory = uPrefSaveFile
        End If

Err_Handle:
        If Err.Number <> 0 Then
            MsgBox("Unexpected Error during initialization (if this is a result from incorrectly installaing like a network drive you need to run Word directly once to register the network drive)." & vbLf & Err.Description,
                MsgBoxStyle.Exclamation, ProductName)
            Err.Clear()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the ProductKey value from the version key and returns what Simple3Des.DecryptData
    ''' produces from it. The key string passed to the constructor is used as given.
    ''' </summary>
    Private Function DecryptProductKey() As String
        Dim regKey As New Simple3Des("selrirex")
        Dim ProdKeyEncrypted As String
        ProdKeyEncrypted = My.Computer.Registry.GetValue(HKEY_CU_Path, "ProductKey", Nothing)
        Dim ProdKeyDecrypted As String = regKey.DecryptData(ProdKeyEncrypted)
        ProdKeyEncrypted = Nothing
        Return ProdKeyDecrypted
    End Function

    Public Sub zAPPsAbout()
        Dim mabout As frmAbout = New frmAbout()
        mabout.ShowDialog()
    End Sub
    ''' <summary>
    ''' Uses Show, not ShowDialog, so the preferences form is modeless and this method returns at
    ''' once; TagAdd below works the same way.
    ''' </summary>
    Public Sub SetUserPref()
        Dim zPref As frmUserPref = New frmUserPref
        zPref.Show()
    End Sub

    Public Sub TagAdd()
        Dim tags As frmTags = New frmTags()
        tags.Show()
    End Sub
    ''' <summary>
    ''' NoMessage True skips both the confirmation prompt and the final message box. It is passed
    ''' ByRef but only read here.
    ''' </summary>
    Public Sub TagReset(ByRef NoMessage As Boolean)
        Dim myPresentation As PP.Presentation = Me.Application.ActivePresentation
        Dim j As Integer

        ' From here on, a failing statement is skipped and only sets Err. This is why each
        ' Tags.Delete can fail on its own without stopping the loop.
        On Error Resume Next

        If NoMessage Then
        Else
            Beep()
            Dim Results = MessageBox.Show(ResourceStrings.TagReset_AreYouSure, ResourceStrings.cMsg_Confirm, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Select Case Results
                Case Windows.Forms.DialogResult.Yes

                Case Windows.Forms.DialogResult.No
                    Exit Sub
            End Select
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Slides are indexed from 1. The three tag names deleted include "Outline", the tag
        ' zAPPs508Titler writes, so after a reset the titler rebuilds it from the current slide
        ' titles.
        j = 1
        While j <= myPresentation.Slides.Count
            myPresentation.Slides(j).Tags.Delete("Outline")
            myPresentation.Slides(j).Tags.Delete("Objects")
            myPresentation.Slides(j).Tags.Delete("Notes")
            j = j + 1
        End While

        ' Clears any error left by the tag deletions, so the Err check after Save reports only a
        ' failed save.
        If Err.Number <> 0 Then Err.Clear()
        myPresentation.Save()

        Cursor.Current = Cursors.Default
        If NoMessage Then
        ElseIf Err.Number <> 0 Then
            ' A failed save is reported in place of the success message.
            MessageBox.Show(Err.Description, ResourceStrings.cMsg_ActionFailed, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show(ResourceStrings.TagReset_OutlineRemoved, ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        End If
    End Sub

    Public Sub zAPPsExtract()
        Dim mExtract As frmSlideExtract = New frmSlideExtract()
        mExtract.ShowDialog()
    End Sub

    ''' <summary>
    ''' ImportSW is set through the type name frmSlideTranslation, not the instance, so it is shared
    ''' state and must be set before ShowDialog opens the form.
    ''' </summary>
    Public Sub zAPPsExportText()
        Dim translation As frmSlideTranslation = New frmSlideTranslation
        frmSlideTranslation.ImportSW = False
        translation.ShowDialog()
    End Sub
    Public Sub zAPPsImportText()
        Dim translation As frmSlideTranslation = New frmSlideTranslation
        ' The import variant only differs from the export variant in this caption and in ImportSW
        ' being True.
        translation.GroupBox1.Text = ResourceStrings.frmSlideTranslation_Import
        frmSlideTranslation.ImportSW = True
        translation.ShowDialog()
    End Sub

    Public Sub zAPPsChangeLanguage()
        Dim language As frmSlideLanguage = New frmSlideLanguage
        language.ShowDialog()
    End Sub

    Public Sub zAPPsCount()
        Dim counts As frmCounts = New frmCounts
        counts.ShowDialog()
    End Sub

    Public Sub zAPPsImport()
        Dim import As frmSlidePicInsert = New frmSlidePicInsert
        import.ShowDialog()
    End Sub
    Public Sub zAPPsLink()
        Dim link As frmSlidePicLink = New frmSlidePicLink
        link.ShowDialog()
    End Sub

    Public Sub zAPPsSaveSld()
        Dim save As frmSlidePicSave = New frmSlidePicSave
        ' extType names the kind of object the form saves; the format is chosen on the form.
        save.extType = "Slide"
        save.ShowDialog()
    End Sub

    Public Sub zAPPsSavePic()
        Dim save As frmSlidePicSave = New frmSlidePicSave
        save.extType = "Image"
        save.ShowDialog()
    End Sub

    Public Sub zAPPsSaveCht()
        Dim save As frmSlidePicSave = New frmSlidePicSave
        save.extType = "Chart"
        save.ShowDialog()
    End Sub

    Public Sub zAPPsSaveSmt()
        Dim save As frmSlidePicSave = New frmSlidePicSave
        save.extType = "SmartArt"
        save.ShowDialog()
    End Sub
    Public Sub zAPPsSaveTbl()
        Dim save As frmSlidePicSave = New frmSlidePicSave
        save.extType = "Table"
        save.ShowDialog()
    End Sub

    ''' <summary>
    ''' Works in two passes over each slide. The first stores the text of the title placeholder in
    ''' the slide's "Outline" tag. The second sets each table, chart, picture, SmartArt and media
    ''' shape's Title to that tag plus a space and a localized type word. The presentation is saved
    ''' only if every slide finishes; an exception stops the loop and shows its message.
    ''' </summary>
    Public Sub zAPPs508Titler()
        Dim myPresentation As PP.Presentation = Globals.ThisAddin.Application.ActivePresentation
        Dim Slide As PP.Slide
        Dim Shape As PP.Shape

        Dim i As Integer = 1
        Try
            While i <= myPresentation.Slides.Count
                Slide = myPresentation.Slides(i)

                ' If a slide has more than one title placeholder with text, the last one wins. A
                ' title with no text leaves any earlier "Outline" tag in place, and that older
                ' text is reused in the second pass.
                For Each Shape In Slide.Shapes
                    If Shape.Type = Office.MsoShapeType.msoPlaceholder Then
                        Select Case Shape.PlaceholderFormat.Type
                            Case PP.PpPlaceholderType.ppPlaceholderTitle,
                                 PP.PpPlaceholderType.ppPlaceholderCenterTitle,
                                 PP.PpPlaceholderType.ppPlaceholderVerticalTitle
                                If Shape.HasTextFrame = Office.MsoTriState.msoTrue Then
                                    If Shape.TextFrame.HasText = Office.MsoTriState.msoTrue Then
                                        Slide.Tags.Add("Outline", Shape.TextFrame.TextRange.Text)
                                    End If
                                End If
                        End Select
                    End If
                Next


                ' The checks below run one after another, not as one Select, so a shape that
                ' matches more than one check keeps the Title set by the last match. For example,
                ' a slide titled "Q3 Results" gives a chart the Title "Q3 Results " followed by
                ' cMsg_Chart; with no tag at all, the Title starts with the space.
                For Each Shape In Slide.Shapes
                    If Shape.Type = Office.MsoShapeType.msoTable OrElse
                      Shape.HasTable = Office.MsoTriState.msoTrue Then
                        Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_Table
                    End If

                    If Shape.Type = Office.MsoShapeType.msoChart Then
                        Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_Chart
                    ElseIf Shape.Type = Office.MsoShapeType.msoPlaceholder Then
                        If Shape.PlaceholderFormat.ContainedType = Office.MsoShapeType.msoChart Then
                            If Shape.HasChart Then
                                Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_Chart
                            End If
                        End If
                    End If

                    If Shape.Type = Office.MsoShapeType.msoPicture OrElse
                      Shape.Type = Office.MsoShapeType.msoLinkedPicture Then
                        Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_Picture
                    ElseIf Shape.Type = Office.MsoShapeType.msoPlaceholder Then
                        If Shape.PlaceholderFormat.ContainedType = Office.MsoShapeType.msoPicture OrElse
                          Shape.PlaceholderFormat.ContainedType = Office.MsoShapeType.msoLinkedPicture Then
                            ' Only a picture placeholder without a text frame gets a picture
                            ' title.
                            If Shape.HasTextFrame = Office.MsoTriState.msoFalse Then
                                Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_Picture
                            End If
                        End If
                    End If

                    If Shape.Type = Office.MsoShapeType.msoSmartArt Then
                        Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_SmartArt
                    ElseIf Shape.Type = Office.MsoShapeType.msoPlaceholder Then
                        If Shape.PlaceholderFormat.ContainedType = Office.MsoShapeType.msoSmartArt Then
                            Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_SmartArt
                        End If
                    End If


                    If Shape.Type = Office.MsoShapeType.msoMedia Then
                        Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_Video
                    ElseIf Shape.Type = Office.MsoShapeType.msoPlaceholder Then
                        If Shape.PlaceholderFormat.ContainedType = Office.MsoShapeType.msoMedia Then
                            Shape.Title = Slide.Tags("Outline") & " " & ResourceStrings.cMsg_Video
                        End If
                    End If
                Next

                i = i + 1
            End While
            If Err.Number <> 0 Then Err.Clear()
            myPresentation.Save()
            Cursor.Current = Cursors.Default
            MessageBox.Show(ResourceStrings.cMsg_Accessibility_Updated, ResourceStrings.cMsg_ActionSuccessful, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, ResourceStrings.cMsg_ActionFailed, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private layoutPane As DocLayoutPane
    ''' <summary>
    ''' Each call adds a new pane titled Doc_Create and overwrites layoutPane, so repeated calls
    ''' stack several panes, all of which RemoveDocLayoutTaskPane later removes by title.
    ''' </summary>
    Public Sub ShowDocLayoutTaskPane()
        layoutPane = New DocLayoutPane
        Dim layoutTaskPane As Microsoft.Office.Tools.CustomTaskPane = Me.CustomTaskPanes.Add(layoutPane, ResourceStrings.Doc_Create)
        layoutTaskPane.Width = 370
        layoutTaskPane.Visible = True
    End Sub
    ''' <summary>
    ''' Walks the collection from the end so that removing an item does not shift the indexes still
    ''' to be visited. Item is zero-based, hence x - 1. The If on Count treats any nonzero count as
    ''' True.
    ''' </summary>
    Public Sub RemoveOrphanedTaskPanes()
        Dim x As Integer
        If Me.CustomTaskPanes.Count Then
            For x = Me.CustomTaskPanes.Count To 1 Step -1
                Dim taskPane = Me.CustomTaskPanes.Item(x - 1)
                If TypeOf taskPane.Window Is Object Then
                Else
                    Me.CustomTaskPanes.Remove(taskPane)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Matches panes by their Title against Doc_Create, so only panes created with that title, such
    ''' as those from ShowDocLayoutTaskPane, are removed.
    ''' </summary>
    Public Sub RemoveDocLayoutTaskPane()
        Dim x As Integer
        For x = Me.CustomTaskPanes.Count To 1 Step -1
            Dim taskPane = Me.CustomTaskPanes.Item(x - 1)
            If taskPane.Title = ResourceStrings.Doc_Create Then
                Me.CustomTaskPanes.Remove(taskPane)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds a Read permission for each of the roaming, common and local application data folders,
    ''' adds Write and Read for the same folder, and demands it. The first demand that throws shows
    ''' the error and returns False; the remaining folders are not checked.
    ''' </summary>
    Public Function AccessPrivilegeOK() As Boolean
        Dim permission As New FileIOPermission(FileIOPermissionAccess.Read, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        Dim permission2 As FileIOPermission
        Dim permission3 As FileIOPermission

        permission.AddPathList(FileIOPermissionAccess.Write Or FileIOPermissionAccess.Read, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))

        Try
            permission.Demand()
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.Error_WriteAccessDenied & vbLf & vbLf & ex.Message, ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        permission2 = New FileIOPermission(FileIOPermissionAccess.Read, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
        permission2.AddPathList(FileIOPermissionAccess.Write Or FileIOPermissionAccess.Read, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))

        Try
            permission2.Demand()
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.Error_WriteAccessDenied & vbLf & vbLf & ex.Message, ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        permission3 = New FileIOPermission(FileIOPermissionAccess.Read, Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData))
        permission3.AddPathList(FileIOPermissionAccess.Write Or FileIOPermissionAccess.Read, Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData))

        Try
            permission3.Demand()
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.Error_WriteAccessDenied & vbLf & vbLf & ex.Message, ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' VSTO calls this to get the ribbon object, so each load of the add-in gets a new Ribbon2.
    ''' </summary>
    Protected Overrides Function CreateRibbonExtensibilityObject() As Office.IRibbonExtensibility
        Return New Ribbon2()
    End Function

    ''' <summary>
    ''' The object returned here is what other COM callers get through this add-in's
    ''' COMAddIn.Object.
    ''' </summary>
    Protected Overrides Function RequestComAddInAutomationService() As Object
        Return New AddInUtilities
    End Function


    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
    End Sub


    ''' <summary>
    ''' Removes the layout panes only when the closing presentation has the same full path as the
    ''' one in the active window.
    ''' </summary>
    Private Sub oPP7_PresentationCloseFinal(Pres As PP.Presentation) Handles oPP7.PresentationCloseFinal
        If Pres.FullName = oPP7.ActiveWindow.Presentation.FullName Then
            RemoveDocLayoutTaskPane()
        End If
    End Sub

    Private Sub oPP7_SlideSelectionChanged(SldRange As PP.SlideRange) Handles oPP7.SlideSelectionChanged
        ' The "Pririno_SlideTime" tag feeds the ribbon timer. A missing tag reads as empty and gives 0.
        If SldRange.Tags("Pririno_SlideTime") = Nothing Then
            Ribbon2.TimeValue = 0
        Else
            Ribbon2.TimeValue = SldRange.Tags("Pririno_SlideTime")
        End If

        ' InvalidateControl makes Office call the ribbon callbacks for "dTimer" again, so the
        ' control shows the new TimeValue.
        Ribbon2.ribbon.InvalidateControl("dTimer")

    End Sub

    Private Sub oPP7_SlideShowNextSlide(Wn As PP.SlideShowWindow) Handles oPP7.SlideShowNextSlide
    End Sub

#Region "VSTO generated code"

    ''' <summary>
    ''' Created in InitializeControls from Globals.Factory and disposed in OnShutdown.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection

    <System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")>
    Friend WithEvents Application As Microsoft.Office.Interop.PowerPoint.Application

    <System.Diagnostics.DebuggerNonUserCode(),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Sub New(ByVal factory As Microsoft.Office.Tools.Factory, ByVal serviceProvider As System.IServiceProvider)
        ' Globals.Factory must be set here, because InitializeControls uses it during Initialize
        ' to build CustomTaskPanes.
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddin")
        Globals.Factory = factory
    End Sub

    <System.Diagnostics.DebuggerNonUserCode(),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Application is fetched from the host before anything else in Initialize, and Startup
        ' later copies it into oPP7.
        Me.Application = Me.GetHostItem(Of Microsoft.Office.Interop.PowerPoint.Application)(GetType(Microsoft.Office.Interop.PowerPoint.Application), "")
        ' This is set before OnStartup runs, so code reached from Startup, and zAPPs508Titler, can
        ' reach this add-in through Globals.
        Globals.ThisAddin = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        ' Order matters: InitializeControls builds the task pane collection, and the
        ' BeginInitialization and EndInitialization calls during data binding depend on it.
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.Diagnostics.DebuggerNonUserCode(),
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")>
    Protected Overrides Sub FinishInitialization()
        ' OnStartup raises the Startup event, which runs ThisAddIn_Startup after all of the
        ' Initialize steps have finished.
        Me.OnStartup()
    End Sub

    <System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0"),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeDataBindings()
        ' BeginInit and EndInit bracket the data binding on both the add-in and its task pane
        ' collection.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0"),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.Diagnostics.DebuggerNonUserCode()>
    Private Sub InitializeCachedData()
        ' Fills cached data only when a data host exists and its cache is initialized.
        If (Not (Me.DataHost) Is Nothing) AndAlso Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.Diagnostics.DebuggerNonUserCode(),
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")>
    Private Sub InitializeData()
    End Sub

    <System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0"),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.Diagnostics.DebuggerNonUserCode()>
    Private Sub BindToData()
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced),
     System.Diagnostics.DebuggerNonUserCode()>
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode(),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced),
     System.Diagnostics.DebuggerNonUserCode()>
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.Diagnostics.DebuggerNonUserCode(),
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")>
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode(),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")>
    Private Sub EndInitialization()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0"),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.Diagnostics.DebuggerNonUserCode()>
    Private Sub InitializeControls()
        ' Uses the factory stored by the constructor; the collection belongs to this add-in, which
        ' is passed as the last argument.
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "", "", Me)
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0"),
     System.Diagnostics.DebuggerNonUserCode()>
    Private Sub InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode(),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        ' Passes the member name and this add-in to DataHost and returns its answer.
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <System.Diagnostics.DebuggerNonUserCode(),
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never),
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")>
    Protected Overrides Sub OnShutdown()
        ' Disposes the task pane collection before the base shutdown runs.
        CType(Me.CustomTaskPanes, Global.System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

#End Region

End Class
