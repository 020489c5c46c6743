Imports System.Windows.Forms
Imports FileDialog = Microsoft.Office.Core.FileDialog
Imports Microsoft.Office.Core.MsoFileDialogType
Imports Selledor
Imports R = Resources.ResourceStrings
Imports PP = Microsoft.Office.Interop.PowerPoint
Imports W = Microsoft.Office.Interop.Word

''' <summary>
''' Each test builds a three-slide deck, sets the file chooser to return a path under Work, runs a
''' Word job through Run, and checks the message line together with the Word document or the slides.
''' </summary>
Public Class WordJobsTests
    Implements IDisposable

    ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The chooser in place before the test, which Dispose restores because the tests replace it.
    ''' </summary>
    ReadOnly Chooser As Func(Of FileDialog, String()) = FileDialog.Chooser
    ''' <summary>
    ''' Word instances started by a test or found on a job dialog; Dispose quits each one without
    ''' saving.
    ''' </summary>
    ReadOnly Words As New List(Of W.Application)
    ''' <summary>
    ''' zPfMstr is replaced in the constructor and restored from this copy in Dispose.
    ''' </summary>
    ReadOnly Masters As String = ThisAddin.zPfMstr
    Dim Pres As PP.Presentation, Msg As String

    Public Sub New()
        Dim unused = Host.Window
        Setup.InstallSelledor()
        ThisAddin.zPfMstr = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "\Selrirex\Selledor\10.0\Masters\"
        Directory.CreateDirectory(Work)
        ' Shared state on the translation form is reset so a document or error flag from an
        ' earlier test does not carry over.
        frmSlideTranslation.existingDoc = Nothing
        frmSlideTranslation.bErr = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        FileDialog.Chooser = Chooser
        ThisAddin.zPfMstr = Masters
        Words.ForEach(Sub(a) a.Quit(W.WdSaveOptions.wdDoNotSaveChanges))
        Pres?.Close()
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>Three slides: a title, a two-paragraph text box, a comment and notes with a text box; a
    ''' title, a table, a chart, a picture and a slide number; SmartArt, a video, SmartArt and a video in
    ''' placeholders and notes.</summary>
    Private Sub Deck()
        ' An 8x8 PNG built in memory gives the picture shape real image data, stored as base64 in
        ' the markup.
        Dim png As New MemoryStream
        Using b As New Drawing.Bitmap(8, 8)
            b.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' The vbLf inside an embedded text makes two paragraphs, which the asserts later read with
        ' vbCr between the lines.
        Dim x = <presentation>
                    <slide>
                        <shape type="14" ph="1" name="Title 1"><text>Welcome</text></shape>
                        <shape type="17" name="TextBox 2" w="300" h="80"><text><%= "First line" & vbLf & "Second line" %></text></shape>
                        <comment author="Ann" date="2026-01-02T10:00:00">Check this</comment>
                        <notes><text>Notes one</text><shape type="17" name="TextBox 3"><text>Aside</text></shape></notes>
                    </slide>
                    <slide>
                        <shape type="14" ph="1" name="Title 1"><text>Figures</text></shape>
                        <shape type="19" name="Table 3"><row><cell>A1</cell><cell>B1</cell></row><row><cell>A2</cell><cell/></row></shape>
                        <shape type="3" name="Chart 4" w="200" h="100"/>
                        <shape type="13" name="Picture 5" w="50" h="50" data=<%= Convert.ToBase64String(png.ToArray()) %>/>
                        <shape type="14" ph="13" name="Slide Number Placeholder 6"><text>2</text></shape>
                    </slide>
                    <slide>
                        <shape type="24" name="Diagram 1"><shape><text>Plan</text></shape><shape><text>Do</text></shape><shape><text>Check</text></shape></shape>
                        <shape type="16" name="Video 2" w="100" h="60"/>
                        <shape type="14" ph="2" holds="24" name="Content Placeholder 3"><shape><text>Aim</text></shape><shape><text><%= "Step one" & vbLf & "Step two" %></text></shape></shape>
                        <shape type="14" ph="7" holds="16" name="Content Placeholder 4" w="100" h="60"/>
                        <notes><text>Notes three</text></notes>
                    </slide>
                </presentation>
        ' It is saved as deck.pptx because the export's page header shows that file name.
        x.Save(Path.Combine(Work, "deck.pptx"))
        Pres = Host.Window.App.Presentations.Open(Path.Combine(Work, "deck.pptx"))
    End Sub

    Private Shared Function Ctl(f As Control, name As String) As Control
        ' Searches the form's whole control tree by name; First throws when no control has it.
        Return Dialogs.All(f).First(Function(c) c.Name = name)
    End Function

    ''' <summary>Runs a job: its dialog is set up, OK clicked (after the answering tick, so the
    ''' message boxes it opens are answered too), its message line kept (Msg) and the dialog
    ''' closed; message boxes are answered No or OK. Returns the dialog's Word application.</summary>
    Private Function Run(job As Action, setUp As Action(Of Form)) As W.Application
        Dim dlg As Form = Nothing
        ' Seen is cleared so the checks cover only this job's messages.
        Dialogs.Seen.Clear()
        Dialogs.Answering(Sub(f)
                              ' Only the two job dialogs are set up; any other window is treated
                              ' as a message box.
                              If TypeOf f Is frmSlideExtract OrElse TypeOf f Is frmSlideTranslation Then
                                  dlg = f
                                  setUp(f)
                                  f.BeginInvoke(Sub()
                                                    DirectCast(Ctl(f, "OK_Button"), Button).PerformClick()
                                                    ' Msg is read after OK but before Close, while the
                                                    ' message line still shows the job's result.
                                                    Msg = Ctl(f, "MsgText").Text
                                                    f.Close()
                                                End Sub)
                              Else
                                  ' No is chosen when the box offers it, otherwise OK.
                                  Dialogs.Click(f, If(Dialogs.All(f).Any(Function(c) c.Text = "No"), "No", "OK"))
                              End If
                          End Sub, job)
        ' The dialog keeps its Word application in a private field named differently per form:
        ' WordApp on the extract dialog, appWD on the translation dialog. Only a non-Nothing value
        ' is kept for Dispose.
        Dim a = TryCast(dlg.GetType().GetField(If(TypeOf dlg Is frmSlideExtract, "WordApp", "appWD"), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg), W.Application)
        If a IsNot Nothing Then Words.Add(a)
        Return a
    End Function

    Private Function Export(Optional notes As Boolean = True, Optional selective As Boolean = False) As String
        Dim file = Path.Combine(Work, "deck.docx")
        ' Only the Save As dialog gets the fixed path; other dialog types get Nothing.
        FileDialog.Chooser = Function(d) If(d.DialogType = msoFileDialogSaveAs, {file}, Nothing)
        Run(AddressOf Selledor.Globals.ThisAddin.zAPPsExportText, Sub(f)
                                                                          ' CheckBox1 decides whether notes are exported;
                                                                          ' Button_Selective limits the job to the selected
                                                                          ' slides.
                                                                          DirectCast(f, frmSlideTranslation).CheckBox1.Checked = notes
                                                                          DirectCast(f, frmSlideTranslation).Button_Selective.Checked = selective
                                                                      End Sub)
        Return file
    End Function

    Private Function Import(file As String, Optional notes As Boolean = True) As W.Application
        ' The import chooses its document through the file picker, so only that dialog type gets
        ' the path.
        FileDialog.Chooser = Function(d) If(d.DialogType = msoFileDialogFilePicker, {file}, Nothing)
        Return Run(AddressOf Selledor.Globals.ThisAddin.zAPPsImportText, Sub(f) DirectCast(f, frmSlideTranslation).CheckBox1.Checked = notes)
    End Function

    Private Function Open(file As String) As W.Document
        Dim a As New W.Application
        Words.Add(a)
        Return a.Documents.Open(file)
    End Function

    Private Shared Function Cell(t As W.Table, r As Integer, c As Integer) As String
        ' A Word cell's range text ends with a carriage return and character 7, so both are
        ' trimmed to make a cell compare as plain text, for example "A1".
        Return t.Cell(r, c).Range.Text.TrimEnd(ChrW(7)).TrimEnd(vbCr)
    End Function

    Private Shared Function Rows(t As W.Table) As String()
        ' Joins columns 1 and 2 of each row as name|text, for example "Title 1|Welcome".
        Return Enumerable.Range(1, t.Rows.Count).Select(Function(r) Cell(t, r, 1) & "|" & Cell(t, r, 2)).ToArray()
    End Function

    ''' <summary>A document of slide tables, each given as "name|text" rows after its header row.</summary>
    Private Function Doc(ParamArray tables As String()()) As String
        Dim a As New W.Application
        Words.Add(a)
        Dim d = a.Documents.Add()
        For Each t In tables
            ' Each table is added at the end of the content; the paragraph inserted after it keeps
            ' the next table from joining this one.
            Dim r = d.Content
            r.Collapse(W.WdCollapseDirection.wdCollapseEnd)
            Dim tb = d.Tables.Add(r, t.Length, 2)
            For i = 1 To t.Length
                ' Each row is split at | into the name and text columns; a row such as "Slide 2|x"
                ' becomes the header row that names the slide.
                tb.Cell(i, 1).Range.Text = t(i - 1).Split("|"c)(0)
                tb.Cell(i, 2).Range.Text = t(i - 1).Split("|"c)(1)
            Next
            d.Content.InsertParagraphAfter()
        Next
        Dim file = Path.Combine(Work, "made.docx")
        d.SaveAs2(file)
        Return file
    End Function

    Private Shared Function Shape(s As PP.Slide, name As String) As PP.Shape
        Return s.Shapes.First(Function(x) x.Name = name)
    End Function

    Private Shared Function Text(s As PP.Shape) As String
        Return s.TextFrame.TextRange.Text
    End Function

    <Fact>
    Public Sub ExtractWritesEveryTickedPartOfEverySlide()
        Deck()
        Dim word = Run(AddressOf Selledor.Globals.ThisAddin.zAPPsExtract, Sub(f)
                                                                                 With DirectCast(f, frmSlideExtract)
                                                                                     ' Every part box is ticked, with PNG at 150 chosen
                                                                                     ' for the slide images.
                                                                                     For Each c In {.extImages, .extText, .extNotes, .extPictures, .extCharts, .extSmartArt, .extTables, .extVideo, .extComments}
                                                                                         c.Checked = True
                                                                                     Next
                                                                                     .ButtonPNG.Checked = True
                                                                                     .Button150.Checked = True
                                                                                 End With
                                                                             End Sub)
        Assert.Equal(R.cMsg_ActionSuccessful, Msg)
        ' The job leaves its document active. Its text must hold each heading, the slide texts,
        ' the comment as "author date -> text" and both notes.
        Dim d = word.ActiveDocument
        Dim t = d.Content.Text
        For Each s In {"Slide 1", "Slide 2", "Slide 3", "Charts on slide 2", "Comments on slide 1", "Notes on slide 1", "Notes on slide 3", "Pictures on slide 2", "SmartArt on slide 3", "Tables on slide 2", "Text on slide 1", "Video on slide 3",
                       "Welcome", "First line" & vbCr & "Second line", "Figures", "A1", "B1", "A2", "Plan", "Do", "Check", "Notes one", "Notes three", "Ann " & CStr(#1/2/2026 10:00:00 AM#) & " -> Check this"}
            Assert.Contains(s, t)
        Next
        ' Slide images (3) and pasted chart, picture, table, two SmartArt and two videos (7).
        Assert.Equal(10, t.Count(Function(c) c = ChrW(1)))
        ' The saved document is read back as XML so the slide images can be found by name and
        ' their data decoded.
        d.SaveAs2(Path.Combine(Work, "extract.docx"))
        Dim pics = XDocument.Load(Path.Combine(Work, "extract.docx")).Descendants("pic").Where(Function(p) p.@name.StartsWith("slide", StringComparison.OrdinalIgnoreCase)).ToList()
        Assert.Equal(3, pics.Count)
        Assert.Equal({"Slide1.png", "Slide2.png", "Slide3.png"}, pics.Select(Function(p) p.@name))
        Using img = Drawing.Image.FromStream(New MemoryStream(Convert.FromBase64String(pics(0).@data)))
            ' 13.33 inches at the chosen 150 dpi.
            Assert.Equal(2000, img.Width)
        End Using
        ' The temporary slideExtract folder must not remain in Work after the job.
        Assert.False(Directory.Exists(Path.Combine(Work, "slideExtract")))
    End Sub

    <Fact>
    Public Sub ExportWritesOneTableOfEveryTextPerSlide()
        Deck()
        ' There is one table per slide: a header row, then name|text rows for titles, text boxes,
        ' each table cell, each SmartArt node and the notes. The empty cell, the slide number, the
        ' chart, the picture, the video and the notes text box get no row.
        Dim d = Open(Export())
        Assert.Equal(R.cMsg_ActionSuccessful, Msg)
        Assert.Equal(3, d.Tables.Count)
        Assert.Equal({"Slide 1|Export for Translation", "Title 1|Welcome", "TextBox 2|First line" & vbCr & "Second line", "Notes|Notes one"}, Rows(d.Tables(1)))
        Assert.Equal({"Slide 2|Export for Translation", "Title 1|Figures", "Table 3|A1", "Table 3|B1", "Table 3|A2"}, Rows(d.Tables(2)))
        Assert.Equal({"Slide 3|Export for Translation", "Diagram 1|Plan", "Diagram 1|Do", "Diagram 1|Check", "Content Placeholder 3|Aim", "Content Placeholder 3|Step one" & vbCr & "Step two", "Notes|Notes three"}, Rows(d.Tables(3)))
        ' The header ends with the deck's file name, and the footer shows page 1.
        Assert.Equal(ChrW(1) & "Selledor:" & vbTab & "deck.pptx" & vbCr, d.Sections(1).Headers(W.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text)
        Assert.Equal(vbTab & "1" & vbCr, d.Sections(1).Footers(W.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text)
    End Sub

    <Fact>
    Public Sub ImportWritesEditedTextsBackIntoShapesCellsNodesAndNotes()
        Deck()
        Dim file = Export()
        Dim d = Open(file)
        ' Each entry gives table, row and new column-2 text. For example, {1, 2} is Welcome, slide
        ' 1's title row, and {2, 3} is cell A1, since rows keep their export order.
        For Each e In {({1, 2, "Bien" & vbCr & "venue"}), ({1, 3, "Ligne un" & vbCr & "Ligne deux"}), ({1, 4, "Notes un"}), ({2, 3, "Un"}), ({2, 5, "Deux" & vbCr & "Trois"}), ({3, 3, "Faire"}), ({3, 6, "Etape un" & vbCr & "Etape deux"}), ({3, 7, "Notes trois"})}
            d.Tables(e(0)).Cell(e(1), 2).Range.Text = e(2)
        Next
        d.Save()
        d.Close()
        Import(file)
        Assert.Equal(R.cMsg_ActionSuccessful, Msg)
        Dim s = Pres.Slides
        ' The notes text box Aside had no row in the export, so it stays unchanged.
        Assert.Equal({"Bien" & vbCr & "venue", "Ligne un" & vbCr & "Ligne deux", "Notes un", "Aside"}, {Text(Shape(s(1), "Title 1")), Text(Shape(s(1), "TextBox 2")), Text(s(1).NotesPage.Shapes.Placeholders(2)), Text(Shape(s(1).NotesPage(1), "TextBox 3"))})
        Dim tb = Shape(s(2), "Table 3").Table
        ' B1 was not edited, and the empty cell and slide number had no rows, so all three keep
        ' their texts.
        Assert.Equal({"Figures", "Un", "B1", "Deux" & vbCr & "Trois", "", "2"}, {Text(Shape(s(2), "Title 1")), Text(tb.Cell(1, 1).Shape), Text(tb.Cell(1, 2).Shape), Text(tb.Cell(2, 1).Shape), Text(tb.Cell(2, 2).Shape), Text(Shape(s(2), "Slide Number Placeholder 6"))})
        ' SmartArt nodes are written by position: Do becomes Faire, and the placeholder's second
        ' node takes both new lines.
        Assert.Equal({"Plan", "Faire", "Check", "Aim", "Etape un" & vbCr & "Etape deux", "Notes trois"}, {"Diagram 1", "Content Placeholder 3"}.SelectMany(Function(n) Shape(s(3), n).GroupItems.Select(Function(x) Text(x))).Concat({Text(s(3).NotesPage.Shapes.Placeholders(2))}))
    End Sub

    <Fact>
    Public Sub ImportMatchesRowsByNameAndSlideHeaderAndTakesNotesOnlyWhenTicked()
        Deck()
        ' Slide 2's table comes first with its rows out of order; slide 3 has no table.
        Dim file = Doc({"Slide 2|x", "Table 3|Un", "Title 1|Chiffres", "Table 3|Deux", "Slide Number Placeholder 6|9", "Table 3|Trois"}, {"Slide 1|x", "Notes|Notes un", "TextBox 2|Autre"})
        ' Rows are matched by shape name within the slide named in the header row, so slide 2's
        ' table can come first. Each Table 3 row fills the next cell in order, giving Un, Deux and
        ' Trois in A1, B1 and A2. The slide number row is ignored, slide 3's missing table is
        ' reported by number, and with notes off the Notes row is skipped.
        Import(file, notes:=False)
        Assert.Contains(Dialogs.Seen, Function(m) m.Contains(R.frmSlideTranslation_Missing & " 3"))
        Dim s = Pres.Slides
        ' A one-line text replaces only the first paragraph of the two-paragraph box, so Second
        ' line remains.
        Assert.Equal({"Welcome", "Autre" & vbCr & "Second line", "Notes one"}, {Text(Shape(s(1), "Title 1")), Text(Shape(s(1), "TextBox 2")), Text(s(1).NotesPage.Shapes.Placeholders(2))})
        Dim tb = Shape(s(2), "Table 3").Table
        Assert.Equal({"Chiffres", "Un", "Deux", "Trois", "2"}, {Text(Shape(s(2), "Title 1")), Text(tb.Cell(1, 1).Shape), Text(tb.Cell(1, 2).Shape), Text(tb.Cell(2, 1).Shape), Text(Shape(s(2), "Slide Number Placeholder 6"))})
    End Sub

    <Fact>
    Public Sub SelectiveModeWorksOnTheSelectedSlidesOnly()
        Deck()
        ' With only slide 2 selected, the export holds a single table headed Slide 2.
        Pres.Slides.Range(2).Select()
        Dim d = Open(Export(selective:=True))
        Assert.Equal({"Slide 2"}, d.Tables.Select(Function(x) Cell(x, 1, 1)))
        Pres.Slides.Range(3).Select()
        ' The extract with slide 3 selected takes only that slide's text, and neither selective
        ' job leaves tags on any slide.
        Dim word = Run(AddressOf Selledor.Globals.ThisAddin.zAPPsExtract, Sub(f)
                                                                                 DirectCast(f, frmSlideExtract).extSelective.Checked = True
                                                                                 DirectCast(f, frmSlideExtract).extText.Checked = True
                                                                             End Sub)
        Dim t = word.ActiveDocument.Content.Text
        Assert.Contains("Plan", t)
        Assert.DoesNotContain("Welcome", t)
        Assert.DoesNotContain("Figures", t)
        Assert.True(Pres.Slides.All(Function(x) x.Tags.Count = 0))
    End Sub

    <Fact>
    Public Sub NothingSelectedNothingTickedAndNoTablesGiveTheCodesMessages()
        ' A new presentation with one slide that is never selected.
        Pres = Host.Window.App.Presentations.Add()
        Pres.Slides.AddSlide(1)
        ' Unticking the only ticked part gives NoSelectionsMarked; selective mode with no slide
        ' selected gives NothingSelected for both the extract and the export.
        Run(AddressOf Selledor.Globals.ThisAddin.zAPPsExtract, Sub(f) DirectCast(f, frmSlideExtract).extText.Checked = False)
        Assert.Equal(R.Error_NoSelectionsMarked, Msg)
        Run(AddressOf Selledor.Globals.ThisAddin.zAPPsExtract, Sub(f)
                                                                      DirectCast(f, frmSlideExtract).extSelective.Checked = True
                                                                      DirectCast(f, frmSlideExtract).extText.Checked = True
                                                                  End Sub)
        Assert.Equal(R.Error_NothingSelected, Msg)
        Export(selective:=True)
        Assert.Equal(R.Error_NothingSelected, Msg)

        Dim a As New W.Application
        Words.Add(a)
        ' An empty Word document has no slide tables, so the import fails and reports it as
        ' invalid.
        a.Documents.Add().SaveAs2(Path.Combine(Work, "plain.docx"))
        Import(Path.Combine(Work, "plain.docx"))
        Assert.Equal(R.cMsg_ActionFailed, Msg)
        Assert.Contains(Dialogs.Seen, Function(m) m.Contains(R.frmSlideTranslation_InvalidDoc))
        ' The rejected document is not kept: the next import may pick another.
        Import(Doc({"Slide 1|x"}))
        Assert.Equal(R.cMsg_ActionSuccessful, Msg)
    End Sub
End Class
