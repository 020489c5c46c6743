' Proofing language, save as picture files, link pictures and insert pictures, each from its
' ThisAddin command.
Imports System.Drawing
Imports System.Windows.Forms
Imports FileDialog = Microsoft.Office.Core.FileDialog
Imports Microsoft.Office.Core
Imports Selledor
Imports PP = Microsoft.Office.Interop.PowerPoint
Imports RS = Resources.ResourceStrings

''' <summary>
''' xUnit creates one instance per test, so each test gets its own folder under the temp path and
''' its own presentation, both removed in Dispose.
''' </summary>
Public Class PictureLanguageTests
    Implements IDisposable

    ''' <summary>
    ''' The "N" format gives 32 hex digits with no separators, so the folder name is unique for each
    ''' instance.
    ''' </summary>
    ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "PicLang" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The same folder written with backslashes, the form compared with paths read from shapes and
    ''' typed into the forms.
    ''' </summary>
    ReadOnly Win As String = Dir.Replace("/", "\")
    ''' <summary>
    ''' Set by Deck or directly by a test; it stays Nothing in a test that opens nothing, hence the
    ''' ?. in Dispose.
    ''' </summary>
    Private Pres As PP.Presentation

    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' Makes sure the add-ins are loaded before the AddIn property reads Selledor.Globals.
        Dim unused = Host.Window
        Dialogs.Seen.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Pres?.Close()
        ' Recursive, so pictures in subfolders and the Pics output go too.
        Directory.Delete(Dir, True)
    End Sub

    Private ReadOnly Property AddIn As ThisAddin
        Get
            Return Selledor.Globals.ThisAddin
        End Get
    End Property

    ''' <summary>A w x h picture file of one colour (PNG unless another format is given); its Windows path.</summary>
    Private Function Picture(name As String, c As Color, Optional w As Integer = 40, Optional h As Integer = 20, Optional format As Imaging.ImageFormat = Nothing) As String
        ' Creates subfolders for names such as "old/a.png" before saving into them.
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Dir, name)))
        Using b As New Bitmap(w, h), g = Graphics.FromImage(b)
            g.Clear(c)
            b.Save(Path.Combine(Dir, name), If(format, Imaging.ImageFormat.Png))
        End Using
        ' E.g. "in/a.png" returns Win & "\in\a.png", the form the forms and link paths use.
        Return Win & "\" & name.Replace("/", "\")
    End Function

    ''' <summary>Saves the stand-in's XML of these slides in the test folder and opens it.</summary>
    Private Sub Deck(ParamArray slides As String())
        Dim file = Path.Combine(Dir, "deck.pptx")
        ' Each call overwrites deck.pptx, so a test can build only one deck this way.
        IO.File.WriteAllText(file, "<presentation>" & String.Concat(slides.Select(Function(s) "<slide>" & s & "</slide>")) & "</presentation>")
        Pres = Host.Window.App.Presentations.Open(file)
    End Sub

    ''' <summary>Title text, a table, a picture, a chart, SmartArt: slides 1-3.</summary>
    Private Sub FullDeck()
        Picture("p.png", Color.Red)
        ' The red picture's bytes go inline, base64 encoded, as the data attribute of a shape on
        ' slide 2.
        Dim data = Convert.ToBase64String(IO.File.ReadAllBytes(Path.Combine(Dir, "p.png")))
        Deck("<shape type='14' ph='1' w='600' h='60'><text>Title</text></shape><shape type='19' w='300' h='80'><row><cell>a</cell><cell>b</cell></row></shape>",
             $"<shape type='13' w='30' h='15' data='{data}'/><shape type='3' w='200' h='100'/>",
             "<shape type='24' w='200' h='100'><shape><text><r lang='1031'>node</r></text></shape></shape>")
    End Sub

    ''' <summary>
    ''' Runs a command whose dialog the action answers (posted, so that message boxes it opens are
    ''' seen by the next look for windows); message boxes get OK.
    ''' </summary>
    Private Sub Run(Of T As Form)(command As Action, answer As Action(Of T))
        ' The answer runs in a posted callback, so an exception from it would not reach the test;
        ' it is kept here and rethrown once the command returns.
        Dim failure As Exception = Nothing
        Dialogs.Answering(Sub(f)
                              ' Forms of type T get the answer, and any other window gets OK.
                              If TypeOf f Is T Then
                                  f.BeginInvoke(Sub()
                                                    Try
                                                        answer(DirectCast(f, T))
                                                    Catch ex As Exception
                                                        failure = ex
                                                    End Try
                                                    ' Closing in every case lets the command return even
                                                    ' when the answer failed.
                                                    f.Close()
                                                End Sub)
                              Else
                                  Dialogs.Click(f, "OK")
                              End If
                          End Sub, command)
        If failure IsNot Nothing Then Throw failure
    End Sub

    ''' <summary>Runs a Save command with these entries; returns the form's closing message.</summary>
    Private Function Save(command As Action, format As String, Optional folder As String = "Pics", Optional name As String = Nothing, Optional selected As Boolean = False) As String
        Dim msg = ""
        Run(Of frmSlidePicSave)(command, Sub(f)
                                             f.zFolderName.Text = folder
                                             If name IsNot Nothing Then f.zFileName.Text = name
                                             ' The format is picked by the radio button's caption
                                             ' in GroupBox2; First throws if no button has that
                                             ' text.
                                             f.GroupBox2.Controls.OfType(Of RadioButton)().First(Function(r) r.Text = format).Checked = True
                                             f.Button_Selective.Checked = selected
                                             ' Both buttons are set explicitly, so the result does
                                             ' not depend on which scope the form preselects.
                                             f.Button_All.Checked = Not selected
                                             f.OK_Button.PerformClick()
                                             ' MsgText is read right after OK, while the form is
                                             ' still open.
                                             msg = f.MsgText.Text
                                         End Sub)
        Return msg
    End Function

    Private Function Saved() As String()
        ' Paths relative to the test folder, e.g. "Pics\Slide01.png", sorted, or an empty array
        ' when nothing was ever saved.
        Return If(Directory.Exists(Path.Combine(Dir, "Pics")), Directory.GetFiles(Path.Combine(Dir, "Pics"), "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(Dir.Length + 1).Replace("/", "\")).OrderBy(Function(f) f).ToArray(), {})
    End Function

    ''' <summary>The image format of a file from its first bytes.</summary>
    Private Function Kind(file As String) As String
        Dim b = IO.File.ReadAllBytes(Path.Combine(Dir, file.Replace("\", "/")))
        ' Only the first byte is checked: FF JPEG, 89 PNG, 47 GIF, 42 BMP, 49 or 4D TIFF, anything
        ' else "?".
        Return If(b(0) = &HFF, "JPEG", If(b(0) = &H89, "PNG", If(b(0) = &H47, "GIF", If(b(0) = &H42, "BMP", If(b(0) = &H49 OrElse b(0) = &H4D, "TIFF", "?")))))
    End Function

    <Fact>
    Public Sub LanguageIsSetOnTextTableCellsAndDefault()
        FullDeck()
        ' A separate Word instance supplies the local name of language 1036, the text by which the
        ' dialog's list is matched.
        Dim french = New Microsoft.Office.Interop.Word.Application().Languages.First(Function(l) l.ID = 1036).NameLocal
        Dim msg = ""
        Dim word As Microsoft.Office.Interop.Word.Application = Nothing
        Run(Of frmSlideLanguage)(AddressOf AddIn.zAPPsChangeLanguage, Sub(f)
                                                                          ' The dialog's private WordApplication field is read
                                                                          ' by reflection so the test can inspect that
                                                                          ' instance after the dialog closes.
                                                                          word = GetType(frmSlideLanguage).GetField("WordApplication", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                                                          word.Documents.Add()
                                                                          f.List_Languages.SelectedItem = french
                                                                          f.OK_Button.PerformClick()
                                                                          msg = f.MsgText.Text
                                                                      End Sub)
        Assert.Equal(RS.cMsg_ActionSuccessful, msg)
        ' The hidden Word that the dialog started is quit when the dialog is closed from its title bar.
        Assert.Empty(word.Documents)
        ' The presentation default, the title text and table cell (1, 2) all take 1036.
        Assert.Equal(1036, CInt(Pres.DefaultLanguageID))
        Dim s1 = Pres.Slides(1).Shapes
        Assert.Equal(1036, CInt(s1(1).TextFrame.TextRange.LanguageID))
        Assert.Equal(1036, CInt(s1(2).Table.Cell(1, 2).Shape.TextFrame.TextRange.LanguageID))
        ' SmartArt is left and named in the code's message on PowerPoint 16.0.
        Assert.Contains(RS.frmSlideLanguage_SmartArt & vbCrLf & RS.sldText & " 3", String.Join(vbLf, Dialogs.Seen))
        ' The SmartArt node keeps its previous language 1031.
        Assert.Equal(1031, CInt(Pres.Slides(3).Shapes(1).GroupItems(1).TextFrame.TextRange.LanguageID))
    End Sub

    <Fact>
    Public Sub EachSaveCommandWritesItsOwnKindInTheChosenFormat()
        FullDeck()
        ' Each command writes into the same Pics folder and numbers its files from 01 under its
        ' own kind name.
        Assert.Equal(RS.frmInsertMsg1, Save(AddressOf AddIn.zAPPsSaveSld, "PNG"))
        Save(AddressOf AddIn.zAPPsSavePic, "JPEG")
        Save(AddressOf AddIn.zAPPsSaveCht, "GIF")
        Save(AddressOf AddIn.zAPPsSaveSmt, "BMP")
        Pres.Slides.Range(New Integer() {1, 3}).Select()
        ' With slides 1 and 3 selected, only the one table on slide 1 is saved, as Table01.
        Save(AddressOf AddIn.zAPPsSaveTbl, "PNG", selected:=True)
        Pres.Slides.Range(New Integer() {1, 3}).Select()
        Save(AddressOf AddIn.zAPPsSaveSld, "TIFF", name:="Sel", selected:=True)
        ' The two selected slides become Sel01 and Sel02, while the unselected run wrote all three
        ' slides.
        Assert.Equal({"Pics\Chart01.gif", "Pics\Image01.jpg", "Pics\Sel01.tif", "Pics\Sel02.tif", "Pics\Slide01.png", "Pics\Slide02.png", "Pics\Slide03.png", "Pics\SmartArt01.bmp", "Pics\Table01.png"}, Saved())
        Assert.Equal({"GIF", "JPEG", "TIFF", "TIFF", "PNG", "PNG", "PNG", "BMP", "PNG"}, Saved().Select(AddressOf Kind))
    End Sub

    <Fact>
    Public Sub LinkRepointsRefreshesAndReplacesEmbedded()
        Dim old = Picture("old/a.png", Color.Red)
        Dim data = Convert.ToBase64String(IO.File.ReadAllBytes(Path.Combine(Dir, "old/a.png")))
        Picture("new/a.png", Color.Blue, 80, 40)
        ' Slide 1 holds a linked picture with its data inline and a picture held only as data; the
        ' new folder's a.png is blue and 80 × 40 pixels.
        Deck($"<shape type='11' w='30' h='15' src='{old}' data='{data}'/><shape type='13' w='30' h='15' data='{data}'/>")
        Dim counts = Relink(False)
        Dim shp = Pres.Slides(1).Shapes(1)
        ' The first run repoints the link to the file of the same name in the new folder.
        Assert.Equal(Win & "\new\a.png", shp.LinkFormat.SourceFullName)
        shp.Export(Path.Combine(Dir, "x.png"), PP.PpShapeFormat.ppShapeFormatPNG)
        Using b As New Bitmap(Path.Combine(Dir, "x.png"))
            ' The exported shape is blue, so the link was refreshed and does not just have a new
            ' path.
            Assert.Equal(Color.Blue.ToArgb(), b.GetPixel(5, 5).ToArgb())
        End Using
        ' Counts read linked/embedded: 1 linked and 1 embedded.
        Assert.Equal("1/1 " & RS.frmInsertMsg1, counts)
        counts = Relink(True)
        ' With replace on, the run reports 0 linked and 2 embedded.
        Assert.Equal("0/2 " & RS.frmInsertMsg1, counts)
        shp = Pres.Slides(1).Shapes.Cast(Of PP.Shape)().Single(Function(s) s.AlternativeText = "a.png")
        Assert.Equal(MsoShapeType.msoPicture, shp.Type)
        ' The replacement shape is 60 points wide: 80 pixels at 96 dpi is 80 × 72 / 96 = 60.
        Assert.Equal(60.0F, shp.Width)
    End Sub

    <Fact>
    Public Sub LinkOfSelectedSlidesRelinksOnlyTheirPictures()
        Dim old = Picture("old/a.png", Color.Red)
        Picture("new/a.png", Color.Blue)
        Deck($"<shape type='11' w='30' h='15' src='{old}'/>", $"<shape type='11' w='30' h='15' src='{old}'/>")
        Pres.Slides(2).Select()
        Relink(False, selected:=True)
        ' Only slide 2 was selected, so slide 1 keeps the old path.
        Assert.Equal({old, Win & "\new\a.png"}, Pres.Slides.Select(Function(s) s.Shapes(1).LinkFormat.SourceFullName))
    End Sub

    ''' <summary>Links to the new folder, replacing embedded or not (after the replace box went off and on); counts and message.</summary>
    Private Function Relink(replace As Boolean, Optional selected As Boolean = False) As String
        Dim counts = ""
        Run(Of frmSlidePicLink)(AddressOf AddIn.zAPPsLink, Sub(f)
                                                              f.RadioButton2.Checked = selected
                                                              f.CheckBox1.Checked = True
                                                              f.TextBox3.Text = Win & "\new"
                                                              f.CheckBox2.Checked = replace
                                                              f.CheckBox2.Checked = Not replace
                                                              f.CheckBox2.Checked = replace
                                                              f.OK_Button.PerformClick()
                                                              ' E.g. "1/1 " followed by the message, the form
                                                              ' compared by the link tests.
                                                              counts = f.cntLinked.Text & "/" & f.cntEmbedded.Text & " " & f.MsgText.Text
                                                          End Sub)
        Return counts
    End Function

    <Fact>
    Public Sub InsertAddsTheFolderPicturesEmbeddedOrLinkedAtTheirSizeAndSaveWritesThem()
        Picture("in/a.png", Color.Red)
        ' Saved here, JPEG, BMP and TIFF files give no resolution: they are placed at 96 dpi.
        Picture("in/b.jpg", Color.Blue, 32, 32, Imaging.ImageFormat.Jpeg)
        Picture("in/d.bmp", Color.Blue, 16, 16, Imaging.ImageFormat.Bmp)
        Picture("in/e.tif", Color.Blue, 24, 12, Imaging.ImageFormat.Tiff)
        ' A file that is not a picture, which must be skipped: each run inserts only four shapes.
        IO.File.WriteAllText(Path.Combine(Dir, "in/c.txt"), "")
        Deck("<shape type='17'><text>First</text></shape>")
        Dim chooser = FileDialog.Chooser
        ' The folder chooser is replaced so that Button1 returns the test folder without a dialog;
        ' Finally restores it for the other tests.
        FileDialog.Chooser = Function(d) {Win & "\in"}
        Try
            ' The first run embeds and the second links the same four files.
            For Each linked In {False, True}
                Run(Of frmSlidePicInsert)(AddressOf AddIn.zAPPsImport, Sub(f)
                                                                           f.Button1.PerformClick()
                                                                           If linked Then f.LinkButton.Checked = True
                                                                           f.OK_Button.PerformClick()
                                                                           Assert.Equal(RS.frmInsertMsg1, f.MsgText.Text)
                                                                       End Sub)
            Next
        Finally
            FileDialog.Chooser = chooser
        End Try
        ' 1 + 4 + 4 = 9: each picture gets a new slide after the first.
        Assert.Equal(9, Pres.Slides.Count)
        Dim pics = Pres.Slides.Cast(Of PP.Slide)().Skip(1).Select(Function(s) s.Shapes(1)).ToList()
        ' Both runs insert in name order, a, b, d, e, with c.txt left out.
        Assert.Equal({"a.png", "b.jpg", "d.bmp", "e.tif", "a.png", "b.jpg", "d.bmp", "e.tif"}, pics.Select(Function(s) s.AlternativeText))
        Assert.Equal({"msoPicture", "msoPicture", "msoPicture", "msoPicture", "msoLinkedPicture", "msoLinkedPicture", "msoLinkedPicture", "msoLinkedPicture"}, pics.Select(Function(s) s.Type.ToString()))
        ' pics(5) is the second linked picture, b.jpg, whose link points into the source folder.
        Assert.Equal(Win & "\in\b.jpg", pics(5).LinkFormat.SourceFullName)
        ' At 96 dpi, pixels × 0.75 gives points: 40 × 20 becomes 30 × 15, 32 becomes 24, 16
        ' becomes 12 and 24 × 12 becomes 18 × 9.
        Assert.Equal({"30x15", "24x24", "12x12", "18x9"}, pics.Take(4).Select(Function(s) s.Width & "x" & s.Height))
        Assert.Equal(RS.frmInsertMsg1, Save(AddressOf AddIn.zAPPsSavePic, "PNG"))
        ' Saving pictures writes only the four embedded ones, all as PNG.
        Assert.Equal({"Pics\Image01.png", "Pics\Image02.png", "Pics\Image03.png", "Pics\Image04.png"}, Saved())
    End Sub

    <Fact>
    Public Sub EachFormShowsItsHelp()
        Deck("<shape type='17'><text>x</text></shape>")
        Dim helps As New List(Of String)
        Run(Of frmSlideLanguage)(AddressOf AddIn.zAPPsChangeLanguage, Sub(f) helps.Add(Help(f.PictureBox1)))
        Run(Of frmSlidePicSave)(AddressOf AddIn.zAPPsSavePic, Sub(f) helps.Add(Help(f.PictureBox1)))
        Run(Of frmSlidePicLink)(AddressOf AddIn.zAPPsLink, Sub(f) helps.Add(Help(f.PictureBox1)))
        Run(Of frmSlidePicInsert)(AddressOf AddIn.zAPPsImport, Sub(f) helps.Add(Help(f.PictureBox1)))
        ' The title separators differ between forms, and the insert form's help text is fixed
        ' English text rather than a resource.
        Assert.Equal({RS.rLbl_Group5 & " - " & RS.rLbl_Lang_Button & "|" & RS.frmSlideLanguage_Help.Substring(0, 20),
                      RS.rLbl_Group6 & " > " & RS.rLbl_Save_Button & "|" & RS.frmSlidePicSave_Help.Substring(0, 20),
                      RS.rLbl_Group6 & " " & RS.rLbl_Link_Button & "|" & RS.frmSlidePicLink_Help.Substring(0, 20),
                      RS.rLbl_Group6 & " > Insert Pictures|Insert Pictures adds"}, helps)
    End Sub

    ''' <summary>Clicks the logo; the help window's title and the start of its text.</summary>
    Private Function Help(logo As PictureBox) As String
        ' OnClick is protected, so it is invoked by reflection to act like a click on the logo.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(logo, {EventArgs.Empty})
        ' Single asserts that exactly one help window is open.
        Dim h = Application.OpenForms.OfType(Of frmHelp)().Single()
        h.Close()
        Return h.Text & "|" & h.RichTextBox1.Text.Substring(0, 20)
    End Function

    <Fact>
    Public Sub SaveFormatsAndKindsFollowTheCommand()
        FullDeck()
        ' Each command names its files after its kind and offers TIFF only for whole slides.
        Dim seen As New List(Of String)
        For Each c In New Action() {AddressOf AddIn.zAPPsSaveSld, AddressOf AddIn.zAPPsSavePic, AddressOf AddIn.zAPPsSaveCht, AddressOf AddIn.zAPPsSaveSmt, AddressOf AddIn.zAPPsSaveTbl}
            ' Only the form's default file name and whether TIFF is offered are recorded; each
            ' form is closed without saving.
            Run(Of frmSlidePicSave)(c, Sub(f) seen.Add(f.zFileName.Text & " " & f.TifOption.Enabled))
        Next
        Assert.Equal({"Slide True", "Image False", "Chart False", "SmartArt False", "Table False"}, seen)
        For Each fmt In {"BMP", "GIF", "JPEG", "PNG", "EMF"}
            Save(AddressOf AddIn.zAPPsSavePic, fmt, name:="P" & fmt)
        Next
        ' In sorted order, the EMF request produced a file that starts like a PNG; the others
        ' match their format.
        Assert.Equal({"BMP", "PNG", "GIF", "JPEG", "PNG"}, Saved().Select(AddressOf Kind))
        Assert.Equal({"Pics\PBMP01.bmp", "Pics\PEMF01.emf", "Pics\PGIF01.gif", "Pics\PJPEG01.jpg", "Pics\PPNG01.png"}, Saved())
    End Sub

    <Fact>
    Public Sub EmptyOrWrongEntriesGiveTheCodesMessage()
        ' A new presentation that has never been saved, with two slides.
        Pres = Host.Window.App.Presentations.Add()
        Pres.Slides.AddSlide(1)
        Pres.Slides.AddSlide(2)
        ' Before the presentation has a file, the save form answers frmPicSaveText4.
        Assert.Equal(RS.frmPicSaveText4, Save(AddressOf AddIn.zAPPsSaveSld, "PNG"))
        Pres.SaveAs(Path.Combine(Dir, "deck.pptx"))
        ' After SaveAs into the test folder, an empty folder name gives frmPicSaveText1 and an
        ' empty file name gives frmPicSaveText2.
        Assert.Equal(RS.frmPicSaveText1, Save(AddressOf AddIn.zAPPsSaveSld, "PNG", folder:=""))
        Assert.Equal(RS.frmPicSaveText2, Save(AddressOf AddIn.zAPPsSaveSld, "PNG", name:=""))
        ' These errors appear only in the form's MsgText; the only boxes seen are titled Save
        ' Pictures.
        Assert.Empty(Dialogs.Seen.Where(Function(s) Not s.StartsWith("Save Pictures")))
        Assert.False(Directory.Exists(Path.Combine(Dir, "Pics")))
        ' Nothing selected: the message, and a second OK in the same dialog saves into the same folder.
        Dim msgs As New List(Of String)
        Run(Of frmSlidePicSave)(AddressOf AddIn.zAPPsSaveSld, Sub(f)
                                                                  f.zFolderName.Text = "Pics"
                                                                  f.Button_Selective.Checked = True
                                                                  f.OK_Button.PerformClick()
                                                                  msgs.Add(f.MsgText.Text)
                                                                  Pres.Slides(2).Select()
                                                                  ' After slide 2 is selected, the same dialog saves
                                                                  ' it; no format is set, and the file is named
                                                                  ' Slide01.tif.
                                                                  f.OK_Button.PerformClick()
                                                                  msgs.Add(f.MsgText.Text)
                                                              End Sub)
        Assert.Equal({RS.Error_NothingSelected, RS.frmInsertMsg1}, msgs)
        Assert.Equal({"Pics\Slide01.tif"}, Saved())
        ' No linked pictures: the code's message stays after OK.
        Dim linkMsg = ""
        Run(Of frmSlidePicLink)(AddressOf AddIn.zAPPsLink, Sub(f)
                                                              f.OK_Button.PerformClick()
                                                              linkMsg = f.MsgText.Text
                                                          End Sub)
        ' With no linked pictures, OK leaves frmLinkLblText2 in the form.
        Assert.Equal(RS.frmLinkLblText2, linkMsg)
        ' A picture missing from the new folder: the code's message stays after the run.
        Pres.Slides(1).Shapes.AddPicture(Picture("a.png", Color.Red), MsoTriState.msoTrue, MsoTriState.msoFalse, 0, 0)
        Run(Of frmSlidePicLink)(AddressOf AddIn.zAPPsLink, Sub(f)
                                                              f.CheckBox1.Checked = True
                                                              f.TextBox3.Text = Win & "\Missing"
                                                              f.CheckBox2.Checked = True
                                                              f.OK_Button.PerformClick()
                                                              linkMsg = f.MsgText.Text
                                                          End Sub)
        ' With a folder that does not hold the file, the run ends with frmLinkLblText5.
        Assert.Equal(RS.frmLinkLblText5, linkMsg)
        ' The picture whose replacement could not be added is kept.
        Assert.Single(Pres.Slides(1).Shapes.Cast(Of PP.Shape)().Where(Function(s) s.Type = MsoShapeType.msoLinkedPicture))
        ' Insert with no folder, or a folder without pictures.
        For Each folder In {"", Win & "\Missing"}
            Dim insertMsg = ""
            Run(Of frmSlidePicInsert)(AddressOf AddIn.zAPPsImport, Sub(f)
                                                                       f.TextBox3.Text = folder
                                                                       f.OK_Button.PerformClick()
                                                                       insertMsg = f.MsgText.Text
                                                                   End Sub)
            Assert.Equal(RS.frmLinkLblText1, insertMsg)
        Next
        ' Neither an empty folder nor a missing one added a slide.
        Assert.Equal(2, Pres.Slides.Count)
    End Sub
End Class
