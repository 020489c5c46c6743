Imports System.Windows.Forms
Imports R = Resources.ResourceStrings
Imports PP = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' Each test builds a presentation from slide markup, drives the add-in's forms through their
''' controls, and checks the listed lines, messages and the tags or titles read back from the saved
''' file. Dispose runs after each test and also from the constructor, so every test starts with no
''' marker or help form open and no file-backed presentation left behind.
''' </summary>
Public Class SlideToolsTests
    Implements IDisposable

    ''' <summary>
    ''' Paths of the temporary files the tests write, so Dispose can delete them once their
    ''' presentations are closed.
    ''' </summary>
    ReadOnly Files As New List(Of String)

    ''' <summary>
    ''' Host.Window is read only for its side effect of bringing the host up. Dispose then clears
    ''' leftovers from an earlier test, and Seen is emptied so counts of messages cover this test
    ''' alone.
    ''' </summary>
    Public Sub New()
        Dim unused = Host.Window
        Dispose()
        Dialogs.Seen.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A marker form holding edits asks before it closes, so each close runs under an answerer
        ' that clicks Yes. ToList takes a copy because closing forms changes OpenForms during the
        ' loop.
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is Selledor.frmTags OrElse TypeOf x Is Selledor.frmHelp).ToList()
            Dialogs.Answering(Sub(m) Dialogs.Click(m, "Yes"), Sub() f.Close())
        Next
        ' Only presentations with a non-empty Path are closed here; ToList copies the collection
        ' before Close removes items from it.
        For Each p In Host.Window.App.Presentations.Where(Function(x) x.Path <> "").ToList()
            p.Close()
        Next
        Files.ForEach(Sub(f) File.Delete(f))
    End Sub

    Private ReadOnly Property Addin As Selledor.ThisAddin
        Get
            Return Selledor.Globals.ThisAddin
        End Get
    End Property

    ''' <summary>Writes the slides as the stand-in's file, opens it and returns it (slide 1 selected, as after opening).</summary>
    Private Function Open(slides As String) As PP.Presentation
        ' A new GUID name per call keeps files from different tests apart. The markup is written
        ' as plain text under a .pptx name and recorded in Files for Dispose.
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pptx")
        IO.File.WriteAllText(file, "<presentation>" & slides & "</presentation>")
        Files.Add(file)
        Return Host.Window.App.Presentations.Open(file)
    End Function

    ''' <summary>The presentation as saved on disk.</summary>
    Private Function Reopen(p As PP.Presentation) As PP.Presentation
        ' FullName is read before Close so the same path can be opened again; asserts after a
        ' reopen see only what was written to disk.
        Dim file = p.FullName
        p.Close()
        Return Host.Window.App.Presentations.Open(file)
    End Function

    ''' <summary>
    ''' Builds a shape named Title with ph='1' holding the text; the expected list lines show this
    ''' text after the slide number, as in "1: Intro".
    ''' </summary>
    Private Shared Function Title(text As String) As String
        Return "<shape type='14' ph='1' name='Title'><text>" & text & "</text></shape>"
    End Function

    ''' <summary>A click on a picture button, as the user's.</summary>
    Private Shared Sub Press(c As Control)
        ' OnClick is protected, so reflection invokes it on the control to run its Click handlers
        ' the way a user's click would.
        c.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Function Markers() As Selledor.frmTags
        ' TagAdd opens a new marker form; Last picks the newest one, which matters when an earlier
        ' form is still open.
        Addin.TagAdd()
        Return Application.OpenForms.OfType(Of Selledor.frmTags)().Last()
    End Function

    Private Shared Function Lines(f As Selledor.frmTags) As String()
        Return f.ListBox1.Items.Cast(Of String)().ToArray()
    End Function

    Private Shared Function Tags(s As PP.Slide) As String
        ' Tags are indexed from 1. Sorting the name=value pairs makes the string independent of
        ' tag order; for example, Topic=Middle plus Sub Topic=Part A gives "SUB TOPIC=Part
        ' A,TOPIC=Middle". A slide with no tags gives "". The asserts expect the names upper-case.
        Return String.Join(",", Enumerable.Range(1, s.Tags.Count).Select(Function(i) s.Tags.Name(i) & "=" & s.Tags.Value(i)).OrderBy(Function(t) t))
    End Function

    <Fact>
    Public Sub TopicMarkersSaveExactlyTheListedMarkersAndReloadThem()
        ' Slide 1 carries the TopicsExist flag and topic Start; slide 3 is excluded by Skip and
        ' has no title shape, so its line ends at the colon.
        Dim p = Open("<slide><tag name='TopicsExist'>Yes</tag><tag name='Topic'>Start</tag>" & Title("Intro") & "</slide><slide>" & Title("Body") &
                     "</slide><slide><tag name='Skip'>Y</tag><shape type='17'><text>no title</text></shape></slide>")
        Dim f = Markers()
        ' Line prefixes built from resource strings: X marks an excluded slide, S a slide line.
        Dim X = "." & R.Tags_DoNotExtract & " ", S = "." & R.cMsg_Slide & " "
        Assert.Equal({R.Doc_TopicName & " Start", S & "1: Intro", S & "2: Body", X & S & "3:"}, Lines(f))

        ' Index 2 is slide 2 (Body). AddTopic inserts topic Middle plus a subtopic with the
        ' default name before it, so the list becomes Start, slide 1, Middle, subtopic, slide 2,
        ' slide 3, and index 3 is the subtopic.
        f.ListBox1.SelectedIndex = 2
        f.TopicName.Text = "Middle"
        Press(f.AddTopic)
        f.ListBox1.SelectedIndex = 3
        Assert.Equal("New subtopic", f.TopicName.Text)
        f.TopicName.Text = "Part A"
        Press(f.ReplaceName)
        ' Index 1 is slide 1, which the toggle now excludes; index 5 is slide 3, whose exclusion
        ' the toggle removes.
        f.ListBox1.SelectedIndex = 1
        Press(f.ExtractToggle)
        f.ListBox1.SelectedIndex = 5
        Press(f.ExtractToggle)
        ' Removing topic Start at index 0 leaves slide 1 as the first line, as the expected list
        ' shows.
        f.ListBox1.SelectedIndex = 0
        Press(f.RemoveTopic)
        Dim listed = Lines(f)
        Assert.Equal({X & S & "1: Intro", R.Doc_TopicName & " Middle", "." & R.Doc_SubTopicName & " Part A", S & "2: Body", S & "3:"}, listed)
        ' The save writes Skip onto slide 1 next to its flag, puts both markers on slide 2 and
        ' removes slide 3's Skip.
        Press(f.SaveChanges)
        Assert.Equal(R.frmTags_Save, f.MsgText.Text)
        f.Close()

        ' After reopening from disk, the tags show that the save reached the file, and a new
        ' marker form built from them must list the same lines as before the save.
        p = Reopen(p)
        Assert.Equal("SKIP=Y,TOPICSEXIST=Yes", Tags(p.Slides(1)))
        Assert.Equal("SUB TOPIC=Part A,TOPIC=Middle", Tags(p.Slides(2)))
        Assert.Equal("", Tags(p.Slides(3)))
        Assert.Equal(listed, Lines(Markers()))
    End Sub

    <Fact>
    Public Sub MovedThenErasedMarkersSaveAsListed()
        ' Slide 1 has topic A, slide 2 is excluded and slide 3 is plain; index 3 is slide 3's
        ' line.
        Dim p = Open("<slide><tag name='TopicsExist'>Yes</tag><tag name='Topic'>A</tag>" & Title("One") & "</slide><slide><tag name='Skip'>Y</tag>" & Title("Two") & "</slide><slide>" & Title("Three") & "</slide>")
        Dim f = Markers()
        f.ListBox1.SelectedIndex = 3
        f.TopicName.Text = "C"
        ' AddTopic puts topic C and a default subtopic before slide 3. MoveUp on the topic line
        ' moves it above slide 2, so the save tags slide 2 with C while the subtopic stays on
        ' slide 3.
        Press(f.AddTopic)
        Press(f.MoveUp)
        Press(f.SaveChanges)
        Assert.Equal("SKIP=Y,TOPIC=C", Tags(p.Slides(2)))
        Assert.Equal("SUB TOPIC=New subtopic", Tags(p.Slides(3)))

        ' After the erase and a save, the joined string "||" means all three slides have no tags
        ' at all: the markers, the Skip tag and the TopicsExist flag are all removed.
        Press(f.EraseTOCMarkers)
        Dim listed = Lines(f)
        Press(f.SaveChanges)
        Assert.Equal("||", String.Join("|", p.Slides.Select(Function(x) Tags(x))))
        f.Close()
        ' A form opened again from the saved slides must show exactly the lines listed before that
        ' save.
        Assert.Equal(listed, Lines(Markers()))
    End Sub

    <Fact>
    Public Sub ExcludedSlidesWithoutTitleReloadSelectAndSaveAsListed()
        ' Slide 1 is excluded and has no title; slide 3 is excluded but has a title, so only its
        ' line shows text after the colon.
        Dim p = Open("<slide><tag name='TopicsExist'>Yes</tag><tag name='Skip'>Y</tag></slide><slide>" & Title("B") & "</slide><slide><tag name='Skip'>Y</tag>" & Title("C") & "</slide>")
        Dim f = Markers()
        Dim X = "." & R.Tags_DoNotExtract & " ", S = "." & R.cMsg_Slide & " "
        Assert.Equal({X & S & "1:", S & "2: B", X & S & "3: C"}, Lines(f))
        ' Selecting list index 2 must move the window's selection to the slide that line names,
        ' slide 3.
        f.ListBox1.SelectedIndex = 2
        Assert.Equal(3, Host.Window.App.ActiveWindow.Selection.SlideRange.SlideIndex)
        ' Saving without edits must keep every Skip tag and slide 1's TopicsExist flag.
        Press(f.SaveChanges)
        Assert.Equal("SKIP=Y,TOPICSEXIST=Yes", Tags(p.Slides(1)))
        Assert.Equal("SKIP=Y", Tags(p.Slides(3)))
    End Sub

    <Fact>
    Public Sub SlideTitlesThatReadLikeMarkersStaySlideLines()
        ' Slide 2's title starts with the topic word, so its text reads like a topic line; saving
        ' must leave slide 2 untagged, and erasing markers must still list it as a slide line.
        Dim p = Open("<slide><tag name='TopicsExist'>Yes</tag><tag name='Topic'>A</tag>" & Title("One") & "</slide><slide>" & Title(R.Doc_TopicName & " Two") & "</slide>")
        Dim f = Markers()
        Press(f.SaveChanges)
        Assert.Equal("", Tags(p.Slides(2)))
        Press(f.EraseTOCMarkers)
        Assert.Equal({"." & R.cMsg_Slide & " 1: One", "." & R.cMsg_Slide & " 2: " & R.Doc_TopicName & " Two"}, Lines(f))
    End Sub

    <Fact>
    Public Sub TopicMarkersRefuseEditsOnTheWrongLineAndAskBeforeDroppingEdits()
        Open("<slide>" & Title("A") & "</slide><slide>" & Title("B") & "</slide>")
        Dim f = Markers()
        Dim before = Lines(f)
        f.ListBox1.SelectedIndex = 1
        Press(f.RemoveTopic)
        Assert.Equal(R.frmTags_Invalid, f.MsgText.Text)
        Press(f.MoveUp)
        Assert.Equal(R.frmTags_MoveError, f.MsgText.Text)
        ' With no line selected (-1) the toggle is refused as well, and none of the refused
        ' presses changed the list.
        f.ListBox1.SelectedIndex = -1
        Press(f.ExtractToggle)
        Assert.Equal(R.frmTags_Invalid, f.MsgText.Text)
        Assert.Equal(before, Lines(f))

        ' Closing asks for confirmation; answering No must keep the form visible, and that
        ' question is the only message seen. Seen entries read as caption|text.
        Dialogs.Answering(Sub(m) Dialogs.Click(m, "No"), Sub() f.Close())
        Assert.True(f.Visible)
        Assert.StartsWith(R.cMsg_Confirm & "|" & R.frmTags_Closing, Dialogs.Seen.Single())
    End Sub

    <Fact>
    Public Sub ResetTagsAsksThenDeletesTheThreeTagsAndSaves()
        ' Slide 1 carries Outline, Objects and Notes plus Topic; the asserts show that TagReset
        ' deletes only the first three.
        Dim p = Open("<slide><tag name='Outline'>A</tag><tag name='Objects'>1</tag><tag name='Notes'>n</tag><tag name='Topic'>T</tag></slide><slide><tag name='Outline'>B</tag></slide>")
        ' Answering No to the confirmation must leave the file unchanged, so the reopen still
        ' shows all four tags.
        Dialogs.Answering(Sub(m) Dialogs.Click(m, "No"), Sub() Addin.TagReset(False))
        p = Reopen(p)
        Assert.Equal("NOTES=n,OBJECTS=1,OUTLINE=A,TOPIC=T", Tags(p.Slides(1)))

        Dialogs.Seen.Clear()
        ' Yes answers the confirmation and OK the notice that follows; the second of the two
        ' messages reports that the outline tags were removed.
        Dialogs.Answering(Sub(m) Dialogs.Click(m, If(m.Text = R.cMsg_Confirm, "Yes", "OK")), Sub() Addin.TagReset(False))
        Assert.Equal(2, Dialogs.Seen.Count)
        Assert.Contains(R.TagReset_OutlineRemoved, Dialogs.Seen(1))
        ' The reopen proves TagReset saved the file: slide 1 keeps only TOPIC and slide 2 loses
        ' its Outline tag.
        p = Reopen(p)
        Assert.Equal("TOPIC=T", Tags(p.Slides(1)))
        Assert.Equal("", Tags(p.Slides(2)))
    End Sub

    <Fact>
    Public Sub StatisticsCountTheActivePresentation()
        ' Slide words are 9: Hello world (2), the table cells a b and c (3), the SmartArt items x
        ' and y z (3) and the text box one (1); the text of the shape named Date Placeholder 9 is
        ' not counted. The notes add 3 words, so the total is 12.
        Open("<slide section='Intro'>" & Title("Hello world") & "<shape type='3'/><shape type='13'/><comment author='A'>one</comment><comment author='B'>two</comment>" &
             "<notes><text>Say this now</text></notes></slide>" &
             "<slide section='Main'><shape type='19'><row><cell>a b</cell><cell>c</cell></row></shape><shape type='24'><shape><text>x</text></shape><shape><text>y z</text></shape></shape>" &
             "<shape type='16'/><shape type='14' ph='2' holds='16'/><shape type='17'><text>one</text></shape><shape type='14' ph='16' name='Date Placeholder 9'><text>1/1/2025</text></shape></slide>")
        Dim counts As String = Nothing
        Dialogs.Answering(Sub(m)
                              Dim f = CType(m, Selledor.frmCounts)
                              ' Reads each count label's text in a fixed order, then cancels the
                              ' dialog so zAPPsCount can return.
                              counts = String.Join(" ", {f.SlideCount, f.Sections, f.Charts, f.Comments, f.Media, f.Notes, f.Pictures, f.SmartArt, f.Tables, f.TextCtr, f.WordSlidesCtr, f.WordNotesCtr, f.TotalWordsCtr}.Select(Function(b) b.Text))
                              f.Cancel_Button.PerformClick()
                          End Sub, Sub() Addin.zAPPsCount())
        Assert.Equal("2 2 1 2 2 1 1 1 1 6 9 3 12", counts)
    End Sub

    ''' <summary>
    ''' Slide 1 holds one shape of each kind, with a chart already titled Keep and a linked picture
    ''' whose src gives a file path. Slide 2 has a video in a placeholder and a chart titled Old.
    ''' </summary>
    Const Deck = "<slide><shape type='14' ph='1' name='Title'><text>Sales</text></shape><shape type='3' name='Chart' title='Keep'/><shape type='13' name='Photo'/>" &
                 "<shape type='1' name='Arrow'><text>Go</text></shape><shape type='6' name='Group'><shape/></shape>" &
                 "<shape type='24' name='Art'><shape name='Node1'><text>Plan</text></shape><shape name='Node2'/></shape>" &
                 "<shape type='19' name='Grid'><row><cell>1</cell></row></shape><shape type='17' name='Note'><text>Remember</text></shape>" &
                 "<shape type='16' name='Clip'/><shape type='14' ph='2' holds='11' name='Linked' src='/pics/harbour.jpg'/></slide>" &
                 "<slide><shape type='14' ph='1' name='Title'><text>Costs</text></shape><shape type='14' ph='2' holds='16' name='Film'/><shape type='3' name='Chart2' title='Old'/></slide>"

    Private Shared Function Shape(p As PP.Presentation, slide As Integer, name As String) As PP.Shape
        ' First throws when no shape has the name, so a renamed shape fails the test at the
        ' lookup.
        Return p.Slides(slide).Shapes.First(Function(s) s.Name = name)
    End Function

    ''' <summary>Opens the accessibility dialog as the ribbon does and lets setup act on it.</summary>
    Private Sub Accessibility(setup As Action(Of Selledor.frmAccessibility))
        ' Setup runs while the modal dialog is showing; m.Close afterwards ends ShowDialog so the
        ' call returns.
        Dialogs.Answering(Sub(m)
                              setup(CType(m, Selledor.frmAccessibility))
                              m.Close()
                          End Sub, Sub() Call New Selledor.frmAccessibility().ShowDialog())
    End Sub

    <Fact>
    Public Sub AccessibilityGeneratesTitlesAndAltTextForCheckedTypes()
        Dim p = Open(Deck)
        Dim msg As String = Nothing
        Accessibility(Sub(f)
                          f.ObjListBox1.SelectedIndex = 3
                          f.OK_Button.PerformClick()
                          msg = f.MsgText.Text
                      End Sub)
        ' Generated titles read "slide title: type word", and alt text falls back to the shape
        ' name. Existing titles Keep and Old are kept, and the linked picture takes the file name
        ' from its src as part of its title and the full src as its alt text.
        Assert.Equal(R.cMsg_ActionSuccessful, msg)
        p = Reopen(p)
        Dim t = Function(s As Integer, n As String) Shape(p, s, n).Title & "|" & Shape(p, s, n).AlternativeText
        Assert.Equal("Keep|Chart", t(1, "Chart"))
        Assert.Equal("Sales: " & R.cMsg_Picture & "|Photo", t(1, "Photo"))
        ' The arrow shape gets neither a title nor alt text.
        Assert.Equal("|", t(1, "Arrow"))
        Assert.Equal("Sales: " & R.cMsg_GroupedShapes & "|Group", t(1, "Group"))
        ' The SmartArt group takes the generated title. Node1 takes its name as title and its text
        ' Plan as alt text, while Node2, which has no text, takes its name as alt text.
        Dim art = Shape(p, 1, "Art").GroupItems
        Assert.Equal("Sales: " & R.cMsg_SmartArt & "|Node1|Plan|Node2", Shape(p, 1, "Art").Title & "|" & art(1).Title & "|" & art(1).AlternativeText & "|" & art(2).AlternativeText)
        Assert.Equal("Sales: " & R.cMsg_Table & "|Grid", t(1, "Grid"))
        Assert.Equal("Sales: " & R.cMsg_Textbox & "|Remember", t(1, "Note"))
        Assert.Equal("Sales: " & R.cMsg_Video & "|Clip", t(1, "Clip"))
        Assert.Equal("Sales: " & R.cMsg_Picture & "harbour|/pics/harbour.jpg", t(1, "Linked"))
        Assert.Equal("Costs: " & R.cMsg_Video & "|Film", t(2, "Film"))
        Assert.Equal("Old|Chart2", t(2, "Chart2"))

        ' Second run on the selected slide 2 only, replacing existing titles: Old on Chart2
        ' becomes a generated title, while Keep on slide 1 is untouched.
        p.Slides(2).Select()
        Accessibility(Sub(f)
                          f.DocSelective.Checked = True
                          f.ReplaceExisting.Checked = True
                          f.OK_Button.PerformClick()
                      End Sub)
        p = Reopen(p)
        Assert.Equal("Costs: " & R.cMsg_Chart, Shape(p, 2, "Chart2").Title)
        Assert.Equal("Keep", Shape(p, 1, "Chart").Title)
    End Sub

    <Fact>
    Public Sub AccessibilityReviewShowsEachShapeAndAppliesTheEdits()
        ' The review visits Box, then Chart, then the table on slide 2; the title shapes are not
        ' shown.
        Dim p = Open("<slide>" & Title("A") & "<shape type='1' name='Box' title='Box old'/><shape type='3' name='Chart' alt='bars'/></slide><slide>" & Title("B") & "<shape type='19' name='Grid'><row><cell>1</cell></row></shape></slide>")
        Dim seen As New List(Of String)
        Accessibility(Sub(f)
                          Dim show = Sub() seen.Add(f.TextBox_Title.Text & "|" & f.TextBox_Description.Text)
                          f.ReviewAndEdit.Checked = True
                          f.Begin.PerformClick()
                          show()
                          f.TextBox_Title.Text = "Box new"
                          f.TextBox_Description.Text = "a box"
                          f.Button_Apply.PerformClick()
                          f.Button_Next.PerformClick()
                          show()
                          f.Button_Next.PerformClick()
                          show()
                          f.TextBox_Title.Text = "Grid new"
                          f.Button_Apply.PerformClick()
                          f.Button_Back.PerformClick()
                          show()
                      End Sub)
        ' The snapshots are Box before editing, Chart with its alt text, the table with nothing
        ' set, and Box again after Back showing the applied edits. Back also selects the shape
        ' shown, so Box ends up selected in the window.
        Assert.Equal({"Box old|", "|bars", "|", "Box new|a box"}, seen)
        Assert.Equal("Grid new", Shape(p, 2, "Grid").Title)
        Assert.Equal("Box", Host.Window.App.ActiveWindow.Selection.ShapeRange(1).Name)
    End Sub

    <Fact>
    Public Sub AccessibilityReviewPassesOtherShapesAndApplyAfterAnEmptyBackChangesNothing()
        ' The last Back has no earlier shape to go to, and Apply after it must not write the shown
        ' text anywhere, so Box keeps its title one.
        Dim p = Open("<slide>" & Title("A") & "<shape type='9' name='Line'/><shape type='1' name='Box' title='one'/><shape type='3' name='Chart'/><shape type='1' name='Box2' title='two'/></slide>" &
             "<slide>" & Title("B") & "<shape type='1' name='Box3' title='three'/></slide>")
        Dim seen As New List(Of String)
        Accessibility(Sub(f)
                          f.ObjListBox1.SelectedIndex = 1
                          f.ReviewAndEdit.Checked = True
                          f.Begin.PerformClick()
                          f.Button_Next.PerformClick()
                          seen.Add(f.TextBox_Title.Text)
                          f.Button_Next.PerformClick()
                          f.Button_Back.PerformClick()
                          seen.Add(f.TextBox_Title.Text)
                          f.Button_Back.PerformClick()
                          f.Button_Apply.PerformClick()
                      End Sub)
        Assert.Equal({"two", "one"}, seen)
        Assert.Equal("one", Shape(p, 1, "Box").Title)
    End Sub

    <Fact>
    Public Sub AccessibilityWithNoSlideSelectedSaysSoAndChangesNothing()
        ' A new presentation with one slide that is never selected is saved, and the file text is
        ' read before and after to prove the dialog saved nothing.
        Dim p = Host.Window.App.Presentations.Add()
        p.Slides.AddSlide(1)
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pptx")
        Files.Add(file)
        p.SaveAs(file)
        Dim saved = IO.File.ReadAllText(file)
        Dim msg As String = Nothing
        Accessibility(Sub(f)
                          f.DocSelective.Checked = True
                          f.OK_Button.PerformClick()
                          msg = f.MsgText.Text
                      End Sub)
        Assert.Equal(R.Error_NothingSelected, msg)
        Assert.Equal(saved, IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub TitlerTitlesTablesChartsPicturesSmartArtAndVideoAndSaves()
        ' The titler writes "slide title type word", with no colon, on charts, pictures, SmartArt,
        ' tables and videos. The arrow stays untitled, and unlike the accessibility dialog it
        ' replaces the existing Keep title. Its single notice is answered with OK.
        Dim p = Open(Deck)
        Dialogs.Answering(Sub(m) Dialogs.Click(m, "OK"), Sub() Addin.zAPPs508Titler())
        Assert.Contains(R.cMsg_Accessibility_Updated, Dialogs.Seen.Single())
        p = Reopen(p)
        Assert.Equal({"Sales " & R.cMsg_Chart, "Sales " & R.cMsg_Picture, "", "Sales " & R.cMsg_SmartArt, "Sales " & R.cMsg_Table, "Sales " & R.cMsg_Video, "Costs " & R.cMsg_Video},
                     {Shape(p, 1, "Chart"), Shape(p, 1, "Photo"), Shape(p, 1, "Arrow"), Shape(p, 1, "Art"), Shape(p, 1, "Grid"), Shape(p, 1, "Clip"), Shape(p, 2, "Film")}.Select(Function(s) s.Title))
    End Sub
End Class
