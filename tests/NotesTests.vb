Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Selledor
Imports PP = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' The notes tests share one presentation: three slides numbered from 5, shown in Notes Page view,
''' opened after the setup step and the working folders are loaded, so reports go to the Desktop.
''' </summary>
Public Class NotesPresentation
    Implements IDisposable
    Public ReadOnly Pres As PP.Presentation

    ''' <summary>
    ''' Reading Window first makes the shared host create the application and load the add-ins, so
    ''' the Selledor globals that follow exist. The settings are then written and loaded, and only
    ''' after that is the script opened.
    ''' </summary>
    Public Sub New()
        ' Only the side effect of the getter is wanted; the value is discarded.
        Dim unused = Host.Window
        Setup.InstallSelledor()
        ' The LGPFilesDir value is written to the registry before LoadVariables runs, and the test
        ' asserts that LoadVariables succeeds.
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Selrirex", "LGPFilesDir", Path.GetTempPath())
        Assert.True(Selledor.Globals.ThisAddin.LoadVariables())
        Dim file = Path.Combine(Path.GetTempPath(), "Notes Script.pptx")
        ' The three empty slides carry the numbers 5, 6 and 7, which the validation reports below
        ' print as "Slide 5" to "Slide 7".
        IO.File.WriteAllText(file, "<presentation first=""5""><slide/><slide/><slide/></presentation>")
        Pres = Host.Window.App.Presentations.Open(file)
    End Sub

    ''' <summary>
    ''' Runs once, after the last NotesTests test, and removes both the script and the Desktop
    ''' report that validations leave behind.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Pres.Close()
        File.Delete(Pres.FullName)
        File.Delete(NotesTests.Report("Notes Script"))
    End Sub
End Class

''' <summary>
''' xUnit builds a new instance for each test but passes the same fixture to all of them, so the
''' constructor has to undo anything an earlier test left on the shared slides.
''' </summary>
Public Class NotesTests
    Implements IClassFixture(Of NotesPresentation)
    ReadOnly Pres As PP.Presentation
    ReadOnly Nl As String = Environment.NewLine

    ''' <summary>
    ''' Clears every slide's time tag and notes text, forces Notes Page view and empties
    ''' Dialogs.Seen, so that indexes such as Seen(1) count only this test's dialogs.
    ''' </summary>
    Public Sub New(fixture As NotesPresentation)
        Pres = fixture.Pres
        For Each s In Pres.Slides
            s.Tags.Delete("Pririno_SlideTime")
            Body(s.SlideIndex).Text = ""
        Next
        ' BlockOutsideNotesPageView switches to Normal view, and this keeps that view from leaking
        ' into later tests.
        Host.Window.App.ActiveWindow.ViewType = PP.PpViewType.ppViewNotesPage
        Dialogs.Seen.Clear()
    End Sub

    Private Function Body(slide As Integer) As PP.TextRange
        ' Placeholder 2 of the slide's notes page is the text that the tests write and compare as
        ' that slide's notes; slide is a 1-based position.
        Return Pres.Slides(slide).NotesPage.Shapes.Placeholders(2).TextFrame.TextRange
    End Function

    ''' <summary>The validation report of the named presentation, on the user's Desktop.</summary>
    Public Shared Function Report(presentation As String) As String
        ' The name is built from the presentation name without its extension, e.g. "Notes Script"
        ' gives NotesValidation_Notes Script.txt.
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "NotesValidation_" & presentation & ".txt")
    End Function

    ''' <summary>Validates with the answer given (Yes: current slide, No: all) and returns the report.</summary>
    Private Function Validate(answer As String, Optional presentation As String = "Notes Script") As String
        ' The constructor empties Seen, so Seen.Count is 1 while the first dialog is up: that
        ' question gets answer, and each later box gets OK. ValidateScriptDocument must return
        ' True even when the answer is Cancel.
        Dialogs.Answering(Sub(f) Dialogs.Click(f, If(Dialogs.Seen.Count = 1, answer, "OK")), Sub() Assert.True(Notes.ValidateScriptDocument()))
        ' Returns Nothing when no report exists; the Cancel test relies on this.
        Return If(File.Exists(Report(presentation)), File.ReadAllText(Report(presentation)), Nothing)
    End Function

    <Fact>
    Public Sub PresenterBlockTakesTheLinesSelectedByKeyboardInTheNotesBox()
        Body(1).Text = "Intro" & vbCr & "Welcome everyone" & vbCr & "End"
        Pres.Slides(1).Select()
        Host.Window.Show()
        Host.Window.ShowSlide()
        Dim box = Host.Window.NotesBox
        ' The selection covers the whole second line together with its CrLf line break, as a
        ' Shift+Down from the start of that line would.
        box.Select(box.Text.IndexOf("Welcome"), ("Welcome everyone" & vbCrLf).Length)
        ' OnKeyUp is protected, so it is invoked by reflection to make the box handle a Shift+Down
        ' key release as if the user had typed it.
        box.GetType().GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Shift Or Keys.Down)})

        Assert.True(Notes.MarkNotes("Pririno_ZPI"))

        ' The markers become their own paragraphs around the selected line, so the markers are
        ' paragraphs 2 and 4 and the text is paragraph 3.
        Assert.Equal("Intro" & vbCr & "<presenter only>" & vbCr & "Welcome everyone" & vbCr & "</end presenter only>" & vbCr & "End", Body(1).Text)
        For Each p In {2, 4}
            Assert.Equal(MsoTriState.msoTrue, Body(1).Paragraphs(p).Font.Bold)
            Assert.Equal(RGB(0, 0, 255), Body(1).Paragraphs(p).Font.Color.RGB)
        Next
        Assert.Equal(MsoTriState.msoFalse, Body(1).Paragraphs(3).Font.Bold)
        ' The enclosed line stays plain, with colour 0 (black) and no bold.
        Assert.Equal(0, Body(1).Paragraphs(3).Font.Color.RGB)
    End Sub

    <Fact>
    Public Sub BlockOutsideNotesPageViewGivesTheErrorAndChangesNothing()
        Body(1).Text = "Welcome"
        Body(1).Paragraphs(1).Select()
        Host.Window.App.ActiveWindow.ViewType = PP.PpViewType.ppViewNormal

        ' Outside Notes Page view MarkNotes returns False, and exactly one box, showing
        ' Notes_Error, is answered with OK.
        Dialogs.Answering(Sub(f) Dialogs.Click(f, "OK"), Sub() Assert.False(Notes.MarkNotes("Pririno_ZPP")))

        Assert.Contains(Resources.ResourceStrings.Notes_Error, Dialogs.Seen.Single())
        Assert.Equal("Welcome", Body(1).Text)
    End Sub

    <Fact>
    Public Sub LabelIsInsertedWithOnlyItsFirstWordBold()
        Body(1).Text = "Welcome everyone"
        ' An empty range at the start puts the caret before the existing text, so the label is
        ' inserted in front of it.
        Body(1).Characters(1, 0).Select()

        Assert.True(Notes.AddNoteLabel("Pririno_vcSay"))

        Assert.Equal("Say: Welcome everyone", Body(1).Text)
        Assert.Equal(MsoTriState.msoTrue, Body(1).Words(1).Font.Bold)
        ' Words(2, 2) covers "Welcome everyone", the original text, which must stay unbolded.
        Assert.Equal(MsoTriState.msoFalse, Body(1).Words(2, 2).Font.Bold)
    End Sub

    <Fact>
    Public Sub SlideTimeIsStoredAndDeleted()
        Pres.Slides(2).Select()

        Assert.True(Notes.TagSlideTime("12"))
        Assert.Equal("12", Pres.Slides(2).Tags("Pririno_SlideTime"))
        ' A slide without the tag reads as an empty string, so slide 1 shows that only the
        ' selected slide was tagged.
        Assert.Equal("", Pres.Slides(1).Tags("Pririno_SlideTime"))

        ' A time of "0" removes the tag instead of storing "0", leaving the slide with no tags.
        Assert.True(Notes.TagSlideTime("0"))
        Assert.Equal(0, Pres.Slides(2).Tags.Count)

        ' The tag is set again first, so the empty-string case below is seen deleting an existing
        ' tag.
        Notes.TagSlideTime("12")
        Assert.True(Notes.TagSlideTime(""))
        Assert.Equal(0, Pres.Slides(2).Tags.Count)
    End Sub

    <Fact>
    Public Sub SelectingASlideShowsItsTimeInTheRibbon()
        Pres.Slides(2).Tags.Add("Pririno_SlideTime", "12")
        ' The ribbon's time box is the only TextBox whose parent's first control shows the
        ' Notes_Minutes caption.
        Dim dTimer = Dialogs.All(Host.Window.Ribbon).OfType(Of TextBox)().Single(Function(b) b.Parent.Controls(0).Text = Resources.ResourceStrings.Notes_Minutes)

        ' Selecting slide 3 first makes the selection of slide 2 a real change, after the tag was
        ' added directly.
        Pres.Slides(3).Select()
        Pres.Slides(2).Select()
        Assert.Equal("12", dTimer.Text)

        Pres.Slides(3).Select()
        ' Slide 3 has no tag, and the box shows 0.
        Assert.Equal("0", dTimer.Text)
    End Sub

    <Fact>
    Public Sub ValidationOfAllSlidesReportsTimesPairingAndTotal()
        Pres.Slides(1).Tags.Add("Pririno_SlideTime", "20")
        Pres.Slides(2).Tags.Add("Pririno_SlideTime", "45")
        Body(1).Text = "<presenter only>" & vbCr & "Hello" & vbCr & "</end presenter only>"
        Body(2).Text = "<participant only>" & vbCr & "Discuss"

        ' All slides: 20 + 45 = 65 minutes gives "1 hours 5 minutes"; slide 6 opens a participant
        ' block without closing it, and slide 7 is empty.
        Assert.Equal(Nl & "Slide 5" & Nl & "Slide time = 20 minutes" & Nl & "Presenter markers: OK" & Nl &
                     Nl & "Slide 6" & Nl & "Slide time = 45 minutes" & Nl & "Participant markers: the opening and closing markers do not match" & Nl &
                     Nl & "Slide 7" & Nl & "Slide time = 0 minutes" & Nl & "No notes." & Nl &
                     Nl & "Total time: 1 hours 5 minutes" & Nl, Validate("No"))
        ' Seen(1) is the second box, the summary after the report is written, which flags errors
        ' here.
        Assert.Contains(Resources.ResourceStrings.Notes_ErrorsExist & vbCr & vbCr & Resources.ResourceStrings.Notes_Validate_Report, Dialogs.Seen(1))
    End Sub

    <Fact>
    Public Sub MarkersPairByCountAndPlainOrShortNotesPass()
        ' Presenter has two openings and one closing, which do not match; producer has one closing
        ' before one opening and passes, so pairing goes by count and not by order.
        Body(1).Text = "</end producer only>" & vbCr & "<producer only>" & vbCr & "<presenter only>" & vbCr & "<presenter only>" & vbCr & "</end presenter only>"
        Body(2).Text = "Welcome"
        Body(3).Text = "abc"

        Dim text = Validate("No")

        Assert.Contains("Slide 5" & Nl & "Slide time = 0 minutes" & Nl & "Presenter markers: the opening and closing markers do not match" & Nl & "Producer markers: OK" & Nl, text)
        Assert.Contains("Slide 6" & Nl & "Slide time = 0 minutes" & Nl & "Notes without markers." & Nl, text)
        ' Slide 7's "abc" is reported as no notes, while slide 6's "Welcome" counts as notes
        ' without markers.
        Assert.Contains("Slide 7" & Nl & "Slide time = 0 minutes" & Nl & "No notes." & Nl, text)
    End Sub

    <Fact>
    Public Sub CurrentSlideValidationTotalsItsTimeAndRewritesTimeLines()
        Pres.Slides(1).Tags.Add("Pririno_SlideTime", "30")
        Pres.Slides(2).Tags.Add("Pririno_SlideTime", "135")
        Body(2).Text = "Time: 0 minutes" & vbCr & "<producer only>" & vbCr & "</end producer only>"
        Pres.Slides(2).Select()

        ' With Yes, only slide 6 is reported and the total is its own 135 minutes = 2 × 60 + 15;
        ' slide 5's 30 minutes is not added.
        Assert.Equal(Nl & "Slide 6" & Nl & "Slide time = 135 minutes" & Nl & "Producer markers: OK" &
                     Nl & "Total time: 2 hours 15 minutes" & Nl, Validate("Yes"))
        ' The existing "Time: 0 minutes" line is rewritten with the slide's stored time.
        Assert.Equal("Time: 135 minutes" & vbCr & "<producer only>" & vbCr & "</end producer only>", Body(2).Text)
        Assert.Contains(Resources.ResourceStrings.Notes_NoErrors, Dialogs.Seen(1))
    End Sub

    <Fact>
    Public Sub CancelDeletesTheOldReportAndWritesNone()
        ' An old report is written first, so the Nothing result shows that Cancel deleted it and
        ' wrote no new one.
        File.WriteAllText(Report("Notes Script"), "old")
        Assert.Null(Validate("Cancel"))
    End Sub

    <Fact>
    Public Sub ValidationReportsOnTheActivePresentation()
        Dim file = Path.Combine(Path.GetTempPath(), "Second Deck.pptx")
        IO.File.WriteAllText(file, "<presentation><slide/></presentation>")
        ' The newly opened deck becomes the active presentation, so the report is named after it
        ' and its single slide is numbered from 1.
        Dim second = Host.Window.App.Presentations.Open(file)
        Try
            Assert.Equal(Nl & "Slide 1" & Nl & "Slide time = 0 minutes" & Nl & "No notes." & Nl &
                         Nl & "Total time: 0 hours 0 minutes" & Nl, Validate("No", "Second Deck"))
        Finally
            ' Closed and deleted in Finally, so later tests see only the fixture's presentation
            ' even if the assertion fails.
            second.Close()
            IO.File.Delete(file)
            IO.File.Delete(Report("Second Deck"))
        End Try
    End Sub

    <Fact>
    Public Sub TimeLabelReadsTheSelectedSlideWhenNumberingStartsAbove1()
        Pres.Slides(2).Tags.Add("Pririno_SlideTime", "12")
        Body(2).Characters(1, 0).Select()

        Assert.True(Notes.AddNoteLabel("Pririno_vcTime"))

        ' Slide 2 carries the number 6, so a lookup by the displayed number rather than by
        ' position would miss the tag; the label gets the 12 stored on slide 2.
        Assert.Equal(6, Pres.Slides(2).SlideNumber)
        Assert.Equal("Time: 12 minutes", Body(2).Text)
        Assert.Equal(MsoTriState.msoTrue, Body(2).Words(1).Font.Bold)
        Assert.Equal(MsoTriState.msoFalse, Body(2).Words(2, 2).Font.Bold)
    End Sub
End Class
