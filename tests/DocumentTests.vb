Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Selledor
Imports PP = Microsoft.Office.Interop.PowerPoint
Imports W = Microsoft.Office.Interop.Word

''' <summary>Create document: the DocLayoutPane task pane and the Word document PPTDoc_New builds.</summary>
Public Class DocumentTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own new folder under the temp path, and Dispose deletes it with
    ''' everything in it. The deck, the Word document the build writes beside it and any deck-n.jpg
    ''' slide pictures all land here.
    ''' </summary>
    ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Every Word instance that Doc starts is kept here so Dispose can quit each one without
    ''' saving. Pres is the presentation Deck opened; a test that closes it itself sets it to
    ''' Nothing, so Dispose's Pres?.Close() skips it.
    ''' </summary>
    ReadOnly Words As New List(Of W.Application)
    Dim Pres As PP.Presentation

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It reinstalls
    ''' Selledor's registry values and master folder and points the add-in's master and template
    ''' paths at the installed Masters folder. Clearing the shared Dialogs.Seen means
    ''' Assert.Empty(Dialogs.Seen) only counts windows this test opened.
    ''' </summary>
    Public Sub New()
        Host.Window.Show()
        Setup.InstallSelledor()
        ThisAddin.zPfMstr = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "\Selrirex\Selledor\10.0\Masters\"
        ThisAddin.pfTemplates = ThisAddin.zPfMstr & "pptxTemplates\"
        Directory.CreateDirectory(Work)
        Dialogs.Seen.Clear()
    End Sub

    ''' <summary>
    ''' The pane and every leftover form except the host window go first, then the Word instances
    ''' and the presentation. The work folder is deleted last, after they are closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Selledor.Globals.ThisAddin.RemoveDocLayoutTaskPane()
        Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Host.Window).ToList().ForEach(Sub(f) f.Dispose())
        Words.ForEach(Sub(a) a.Quit(W.WdSaveOptions.wdDoNotSaveChanges))
        Pres?.Close()
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>Five slides with titles and notes holding an unmarked line and a presenter, participant
    ''' and producer block: topic markers on 1 and 5, a sub-topic on 2, slide 4 excluded.</summary>
    Private Sub Deck()
        ' For n = 2 this gives ten lines joined by LF: Intro 2 unmarked, then the presenter block
        ' holding Say 2, the participant block holding Read 2 and the producer block holding Cue
        ' 2. The tests tell which role's notes reached the document by these words.
        Dim notes = Function(n As Integer) String.Join(vbLf, "Intro " & n, "<presenter only>", "Say " & n, "</end presenter only>", "<participant only>", "Read " & n, "</end participant only>", "<producer only>", "Cue " & n, "</end producer only>")
        ' Each generated slide carries one tag (name and value), one shape holding the title text,
        ' and notes from the builder above.
        Dim slide = Function(n As Integer, title As String, tag As String, value As String) _
            <slide><tag name=<%= tag %>><%= value %></tag><shape type="14" ph="1"><text><%= title %></text></shape><notes><text><%= notes(n) %></text></notes></slide>
        ' Slide 1 has no title shape built by slide(). Instead it has two shapes holding Course
        ' Book and Spring term, which the pane shows as the document title and subtitle.
        Dim x = <presentation>
                    <slide><tag name="Topic">Basics</tag>
                        <shape type="14" ph="3"><text>Course Book</text></shape>
                        <shape type="14" ph="4"><text>Spring term</text></shape>
                        <notes><text><%= notes(1) %></text></notes>
                    </slide>
                    <%= slide(2, "Install", "Sub Topic", "Setup") %>
                    <%= slide(3, "Configure", "Other", "") %>
                    <%= slide(4, "Backstage", "Skip", "Y") %>
                    <%= slide(5, "Exercises", "Topic", "Practice") %>
                </presentation>
        ' The deck is saved as XML under the .pptx name and opened from that path. Tests can then
        ' read the tags the add-in saved straight back from the same file with XDocument.
        x.Save(Path.Combine(Work, "deck.pptx"))
        Pres = Host.Window.App.Presentations.Open(Path.Combine(Work, "deck.pptx"))
    End Sub

    ''' <summary>Opens the pane as the ribbon's Create document does, and closes the topic marker
    ''' window it opens.</summary>
    Private Function Pane() As DocLayoutPane
        ' Any modal window raised while the pane opens is answered with OK. Single fails the test
        ' when the pane area holds no DocLayoutPane or more than one.
        Dialogs.Answering(Sub(f) Dialogs.Click(f, "OK"), Sub() Selledor.Globals.ThisAddin.ShowDocLayoutTaskPane())
        Application.OpenForms.OfType(Of frmTags).ToList().ForEach(Sub(f) f.Dispose())
        Return Host.Window.PaneArea.Controls.OfType(Of DocLayoutPane).Single()
    End Function

    ''' <summary>
    ''' Every modal window that Continue raises gets OK, and its caption and texts stay in
    ''' Dialogs.Seen for the test to check.
    ''' </summary>
    Private Sub Continue_(p As DocLayoutPane)
        Dialogs.Answering(Sub(f) Dialogs.Click(f, "OK"), Sub() p.Button_Continue_Settings.PerformClick())
    End Sub

    ''' <summary>
    ''' Opens deck.docx, the Word file the build writes next to deck.pptx, in a fresh Word instance
    ''' that Dispose will quit.
    ''' </summary>
    Private Function Doc() As W.Document
        Words.Add(New W.Application())
        Return Words.Last().Documents.Open(Path.Combine(Work, "deck.docx"))
    End Function

    <Fact>
    Public Sub ContinueTagsSavesAndBuildsTheDocumentThenPaneShowsTheSettings()
        Deck()
        LaunchLicenseWizard()
        Dim p = Pane()
        Assert.Equal("Course Book", p.TextBox_Doc_Title.Text)
        Assert.Equal("Spring term", p.TextBox_Doc_Subtitle.Text)
        ' ListView item 3 becomes the default layout, Title Only. Item 1 added for slides 2-3
        ' gives them Title & Content, so the expected Layout-Default tags run Title Only, Title &
        ' Content, Title & Content, Title Only, Title Only.
        p.ListView1.Items(3).Selected = True
        p.Button_Change_Default.PerformClick()
        p.Button_Lay_Selective.Checked = True
        p.ListView1.Items(1).Selected = True
        p.TextBox_Selective_Slides.Text = "2-3"
        p.Button_Add_Selective.PerformClick()
        p.TextBox_Doc_Subtitle.Text = "Spring term 2026"
        p.Button_Orientation_Landscape.Checked = True
        p.ChkBoxPresenter.Checked = True
        p.ButtonJPG.Checked = True

        ' After Continue, no dialog may appear and the pane must be gone. The settings land as
        ' tags on slide 1 of the saved file.
        Continue_(p)

        Assert.Empty(Dialogs.Seen)
        Assert.Empty(Host.Window.PaneArea.Controls)
        Assert.Equal({"Title Only", "Title & Content", "Title & Content", "Title Only", "Title Only"}, Pres.Slides.Select(Function(s) s.Tags("Layout-Default")))
        Dim saved = XDocument.Load(Path.Combine(Work, "deck.pptx")).Root.Elements("slide").First().Elements("tag").ToDictionary(Function(t) t.@name, Function(t) t.Value)
        ' These five values are read from slide 1's tags in the saved XML; LAYOUT-CNTSELECTIVE is
        ' 1 for the single selective entry added above.
        Assert.Equal({"A", "Landscape", "Yes", "1", "Spring term 2026"}, {saved("DOCLAYOUT"), saved("ORIENT"), saved("PRESENTER_ONLY"), saved("LAYOUT-CNTSELECTIVE"), saved("CPSUBTITLE")})
        Dim d = Doc(), text = d.Content.Text
        Assert.StartsWith("Course Book" & vbCr & "Spring term 2026" & vbCr, text)
        ' With ChkBoxPresenter checked, topic and sub-topic names, presenter lines and slide
        ' captions appear. Unmarked, participant and producer lines do not, nor anything from
        ' excluded slide 4.
        For Each s In {"Basics", "Setup", "Practice", "Say 1", "Say 2", "Say 3", "Say 5", "Slide 2: Install"}
            Assert.Contains(s, text)
        Next
        For Each s In {"Intro", "Read", "Cue", "Backstage", "Say 4"}
            Assert.DoesNotContain(s, text)
        Next
        ' ButtonJPG gives one deck-n.jpg per slide except the excluded slide 4. The text holds
        ' four ChrW(1) characters, the same count, while the build with pictures hidden below
        ' expects none.
        Assert.Equal({True, True, True, False, True}, {1, 2, 3, 4, 5}.Select(Function(n) File.Exists(Path.Combine(Work, "deck-" & n & ".jpg"))))
        Assert.Equal(4, text.Count(Function(c) c = ChrW(1)))
        Assert.Contains(d.Sections(1).Headers(W.WdHeaderFooterIndex.wdHeaderFooterPrimary).Shapes, Function(s) s.TextEffect.Text = "Evaluation Only")
        Assert.Equal(d.FullName, Pres.Slides(1).Tags("pAth1"))
        Assert.Equal(220, Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\16.0\PowerPoint\Addins", "Img-Quality", Nothing))

        ' Reopening the pane must reload what was saved. ListBox1 rows 5 and 13 hold the default
        ' and the selective entry, in texts built from the resource strings.
        p = Pane()
        Assert.Equal("Spring term 2026", p.TextBox_Doc_Subtitle.Text)
        Assert.True(p.Button_Orientation_Landscape.Checked AndAlso p.ChkBoxPresenter.Checked AndAlso p.ButtonJPG.Checked)
        Assert.Equal(Resources.ResourceStrings.Doc_LayoutDefault & " : Title Only", p.ListBox1.Items(5))
        Assert.Equal(Resources.ResourceStrings.Doc_LayoutSelective & " : 2-3 : " & Resources.ResourceStrings.Doc_Layout & " : Title & Content", p.ListBox1.Items(13))
        p.Button_Close_TaskPane.PerformClick()
        Assert.Empty(Host.Window.PaneArea.Controls)
    End Sub

    ''' <summary>Slide 1 without a title: the rows keep their slots. Entries that are no slide number
    ''' or range tag no slide.</summary>
    <Fact>
    Public Sub PaneChecksGiveTheirMessagesAndSelectiveEntryWithoutRangeTagsItsSlide()
        Deck()
        Pres.Slides(1).Shapes(1).Delete()
        Dim p = Pane()
        ' No ListView item is selected yet when Change Default is clicked. Each check reports its
        ' message in MsgText.
        p.Button_Change_Default.PerformClick()
        Assert.Equal(Resources.ResourceStrings.Doc_LayoutMissing, p.MsgText.Text)
        p.Button_Lay_Selective.Checked = True
        ' Item 4 added with an empty range box gives Doc_SlideNumbersMissing. Row 3 of ListBox1 is
        ' one the pane refuses to remove.
        p.ListView1.Items(4).Selected = True
        p.Button_Add_Selective.PerformClick()
        Assert.Equal(Resources.ResourceStrings.Doc_SlideNumbersMissing, p.MsgText.Text)
        p.ListBox1.SelectedIndex = 3
        p.Button_Remove_Selective.PerformClick()
        Assert.Equal(Resources.ResourceStrings.Doc_CannotDelete, p.MsgText.Text)
        p.TextBox_Selective_Slides.Text = "5"
        p.Button_Add_Selective.PerformClick()
        ' Neither 3;4 nor 2-3,1-end is a slide number or range as the pane reads them.
        For Each entry In {(2, "3;4"), (7, "2-3,1-end")}
            p.ListView1.Items(entry.Item1).Selected = True
            p.TextBox_Selective_Slides.Text = entry.Item2
            p.Button_Add_Selective.PerformClick()
        Next
        ' The work folder holds only the deck, not the templates. Continue must then end with
        ' exactly one Documentation Style message starting with cMsg_ActionFailed, yet the
        ' Layout-Default tags are still written.
        ThisAddin.pfTemplates = Work

        Continue_(p)

        Assert.StartsWith("Documentation Style|" & Resources.ResourceStrings.cMsg_ActionFailed & "|", Dialogs.Seen.Single())
        Assert.Equal({"Blank", "Section Header", "Section Header", "Blank", "Picture"}, Pres.Slides.Select(Function(s) s.Tags("Layout-Default")))

        ' A pane left by a presentation closed while another was active is removed when the next opens.
        p = Pane()
        File.Copy(Path.Combine(Work, "deck.pptx"), Path.Combine(Work, "other.pptx"))
        Dim other = Host.Window.App.Presentations.Open(Path.Combine(Work, "other.pptx"))
        Pres.Close()
        Pres = other
        ' Pane() must return a new pane. Single also proves the old one no longer sits in the pane
        ' area beside it.
        Assert.NotSame(p, Pane())
        Pres.Close()
        Pres = Nothing
        ' Closing the last open presentation leaves no pane behind.
        Assert.Empty(Host.Window.PaneArea.Controls)
    End Sub

    ''' <summary>PPTDoc_New as the pane leaves the fields: portrait (Title Only is 3 slides a page, Title
    ''' &amp; Content 2; a topic, sub-topic or other layout starts a page), participant notes only,
    ''' pictures and captions hidden.</summary>
    <Fact>
    Public Sub BuildNumbersPagesByLayoutKeepsTheChosenRoleAndSkipsExcludedSlides()
        Deck()
        ' The layouts are set as tags directly rather than through the pane: slides 1 to 4 get
        ' Title Only and slide 5 gets Title & Content.
        For Each s In Pres.Slides
            s.Tags.Add("Layout-Default", If(s.SlideIndex = 5, "Title & Content", "Title Only"))
        Next
        wrdDocs.pptFile = Pres.FullName
        ThisAddin.sFile = "Layout-Default-15-x300"
        wrdDocs.HideSlide = True
        wrdDocs.HideCapture = True
        wrdDocs.HideNotes = False
        wrdDocs.PresenterOnlyNotes = False
        wrdDocs.ParticipantOnlyNotes = True

        Assert.True(wrdDocs.PPTDoc_New())

        ' Slides 1, 2 and 5 each start a page as topic or sub-topic and get 1. Slide 3 shares
        ' slide 2's page under the three-per-page Title Only rule and gets 2, and excluded slide 4
        ' gets no number.
        Assert.Equal({"1", "1", "2", "", "1"}, Pres.Slides.Select(Function(s) s.Tags("gPGBmkNbr")))
        Dim text = Doc().Content.Text
        Assert.Equal(3, text.Count(Function(c) c = vbFormFeed))
        ' Only Read lines remain, because ParticipantOnlyNotes is the one role flag set; Read 4 is
        ' absent with the excluded slide.
        Assert.Equal({"Read 1", "Read 2", "Read 3", "Read 5"}, text.Split(vbCr).Where(Function(l) l.StartsWith("Read") OrElse l.StartsWith("Say")))
        ' HideSlide and HideCapture leave no ChrW(1), no Slide 1 caption and no deck-*.jpg files.
        Assert.DoesNotContain(CStr(ChrW(1)), text)
        Assert.DoesNotContain(Resources.ResourceStrings.cMsg_Slide & " 1", text)
        Assert.Empty(Directory.GetFiles(Work, "deck-*"))
    End Sub
End Class
