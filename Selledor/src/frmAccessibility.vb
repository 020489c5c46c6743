' A PowerPoint add-in dialog that fills in the Title and AlternativeText of shapes across a slide
' range, either automatically in one pass or one shape at a time. The slide range is held in
' oSlideSrg. It is set when the form loads, and the Start and Begin handlers read it again only
' after a range option has changed. In automatic mode, RunActions walks every slide, stores the
' slide's title text in a slide tag, labels each shape whose kind is checked in ObjListBox1 and
' then saves the presentation. In review mode, Begin resets two cursors and clicks Next; Next and
' Back move those cursors, select a matching shape, keep it in oShape and show its Title and
' AlternativeText so that Apply can write the edited text back. Checklist indexes 1 to 8 are
' shared by all of these methods, so they must stay in the order the load handler adds the
' entries.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' Holds one slide range and two cursors, iSlideIndex and iShapeIndex, that persist between button
''' clicks, so each review button resumes from where the previous click stopped.
''' </summary>
Public Class frmAccessibility

    ' Declare PowerPoint objects for use in this code.
    Dim PPT As PowerPoint.Application = Globals.ThisAddin.Application

    ''' <summary>
    ''' Field initialisers run when the form is constructed, so this is the presentation that was
    ''' active at that moment. It is not refreshed if the user switches presentations while the
    ''' dialog is open.
    ''' </summary>
    Dim oActivePres As PowerPoint.Presentation = PPT.ActivePresentation
    ''' <summary>
    ''' The slides that RunActions and the review buttons work through. Like every PowerPoint
    ''' collection it is indexed from 1, so the loops below run from 1 to Count.
    ''' </summary>
    Dim oSlideSrg As PowerPoint.SlideRange
    ''' <summary>
    ''' The shape that Apply writes to. Only Next and Back set it, taking it from the window's
    ''' current selection, and Back clears it before each search.
    ''' </summary>
    Dim oShape As PowerPoint.Shape

    ''' <summary>
    ''' Set whenever either range option changes. While it is False, the Start and Begin handlers
    ''' keep the range chosen at load and do not read the selection again. Nothing in this class
    ''' sets it back to False after load.
    ''' </summary>
    Dim bRangeChanged As Boolean

    Dim bReviewAndEdit As Boolean = False
    Dim bReplaceExisting As Boolean = False
    Dim bCanMakeInaccessible As Boolean = False


    ''' <summary>
    ''' The 1-based position in oSlideSrg of the slide the review buttons are on. Next leaves it at
    ''' Count + 1 once the last slide has been passed.
    ''' </summary>
    Dim iSlideIndex As Integer = 0
    ''' <summary>
    ''' The 1-based position of the shape last shown on the current slide. A value of 0 means the
    ''' next scan starts from the slide's first shape, because each scan increments it before
    ''' reading.
    ''' </summary>
    Dim iShapeIndex As Integer = 0

    Dim iCountAltText As Integer = 0
    Dim iCountOrder As Integer = 0
    Dim iCountOthers As Integer = 0

    ''' <summary>
    ''' Sets the starting slide range, puts a localised string on every caption and fills the object
    ''' checklist whose positions RunActions, Next and Back read by index.
    ''' </summary>
    Private Sub frmAccessibility_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setup tasks
        oSlideSrg = PPT.ActiveWindow.Selection.SlideRange
        ' A selection of exactly one slide is widened to the whole presentation, while a selection
        ' of two or more slides stays as it is. Range(Missing.Value) passes no index, which
        ' returns every slide.
        If oSlideSrg.Count = 1 Then oSlideSrg = oActivePres.Slides.Range(Missing.Value)
        ' Cleared after the range is set, so the Start and Begin handlers keep this range until
        ' the user changes a range option.
        bRangeChanged = False
        Me.Text = Resources.ResourceStrings.rLbl_Accessible_Button
        GroupBox_DocRange.Text = Resources.ResourceStrings.cMsg_Select
        DocAll.Text = Resources.ResourceStrings.frmImprove_EntireDocument
        DocSelective.Text = Resources.ResourceStrings.frmImprove_Selective
        GroupBox_ObjList.Text = Resources.ResourceStrings.frmAccessible_ObjectsToCheck
        GroupBox_Action.Text = Resources.ResourceStrings.frmAccessible_ActionToPerform
        AutoGenerate.Text = Resources.ResourceStrings.frmAccessible_AutoGenerate
        ReviewAndEdit.Text = Resources.ResourceStrings.frmAccessible_ReviewAndEdit
        GroupBox_ExistingText.Text = Resources.ResourceStrings.frmAccessible_ExistingText
        ReplaceDoNot.Text = Resources.ResourceStrings.frmAccessible_ReplaceDoNot
        ReplaceExisting.Text = Resources.ResourceStrings.frmAccessible_Replace
        GroupBox_ReviewAndEditPane.Text = Resources.ResourceStrings.frmAccessible_ReviewAndEditPane
        Label_Description.Text = Resources.ResourceStrings.frmAccessible_Description
        Label_Title.Text = Resources.ResourceStrings.frmAccessible_Title
        Button_Apply.Text = Resources.ResourceStrings.frmAccessible_Apply

        OK_Button.Text = Resources.ResourceStrings.cMsg_Start
        MsgText.Text = Resources.ResourceStrings.ForHelp
        MsgText.ForeColor = Color.Blue

        ' The order of these nine entries is the contract with the rest of the class: 0 All, 1
        ' charts, 2 pictures, 3 shapes, 4 grouped shapes, 5 SmartArt, 6 tables, 7 text boxes and 8
        ' video. These match the GetItemChecked indexes used in RunActions, Next and Back.
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_All)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_Charts)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_Pictures)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_Shapes)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_GroupedShapes)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_SmartArt)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_Tables)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_Textboxes)
        ObjListBox1.Items.Add(Resources.ResourceStrings.cMsg_Video)
        ' All must be checked before it is selected. Selecting index 0 raises
        ' SelectedIndexChanged, which sees All checked and checks items 1 to 8, so the dialog
        ' opens with every kind checked. In the reverse order the handler would find All unchecked
        ' and check nothing.
        ObjListBox1.SetItemChecked(0, True)
        ObjListBox1.SetSelected(0, True)

        ' If these assignments change a value, the matching CheckedChanged handler runs.
        ' AutoGenerate's handler enables the existing-text group, disables the review pane and
        ' enables Start, so the dialog opens in automatic mode.
        AutoGenerate.Checked = True
        ReplaceDoNot.Checked = True

        OK_Button.Focus()
    End Sub

    ''' <summary>
    ''' Start button for automatic mode. It reads the slide range again if a range option changed,
    ''' then runs RunActions and reports the result in MsgText in blue or red.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' run selected tasks
        MsgText.Text = Resources.ResourceStrings.ForHelp
        MsgText.ForeColor = Color.Blue

        ' Unlike load, a one-slide selection here stays one slide, because the widening to the
        ' whole presentation is done only at load.
        If bRangeChanged Then
            If DocAll.Checked Then
                ' Slides.Range with no argument returns every slide in the presentation.
                oSlideSrg = oActivePres.Slides.Range
            Else
                oSlideSrg = PPT.ActiveWindow.Selection.SlideRange
                ' oSlideSrg has already been replaced by the empty range at this point. It stays
                ' empty, and Begin's and Next's loops find nothing, until a later read of the
                ' range returns slides.
                If oSlideSrg.Count = 0 Then
                    MsgText.Text = Resources.ResourceStrings.Error_NothingSelected
                    MsgText.ForeColor = Color.Red
                    Exit Sub
                End If
            End If
        End If

        ' Perform autogenerated actions
        If AutoGenerate.Checked = True Then
            ' RunActions always runs through every slide and then saves. A False result means only
            ' that the save failed, so the failure message can appear even though shapes have
            ' already been labelled in memory.
            If RunActions() Then
                Beep()
                MsgText.Text = Resources.ResourceStrings.cMsg_ActionSuccessful
                MsgText.ForeColor = Color.Blue
            Else
                MsgText.Text = Resources.ResourceStrings.cMsg_ActionFailed
                MsgText.ForeColor = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Labels every shape of a checked type on each slide of oSlideSrg. Titles take the slide's
    ''' title text as a prefix. The presentation is saved at the end; False means the save failed.
    ''' </summary>
    Function RunActions() As Boolean

        ' This local shadows the oShape field, so an automatic run never changes the shape that
        ' Apply writes to in review mode.
        Dim oShape As PowerPoint.Shape
        ' Used only to carry the title text into the slide tag. The labels below read the tag, not
        ' this variable.
        Dim tempString As String = Nothing
        ' The 1-based slide counter. The loop re-reads oSlideSrg.Count on each pass and stops
        ' after the last slide.
        Dim iCount As Integer = 1

        ' With Resume Next in force, a failing COM call skips to the next statement, and the loop
        ' carries on with the remaining shapes and slides. Only a failed save, at the end, is
        ' reported to the user.
        On Error Resume Next ' ignore all errors that don't set parameters that the subroutines use

        ' Get shapes to label depending upon settings
        Do While iCount <= oSlideSrg.Count

            Dim oSlide As PowerPoint.Slide = oSlideSrg.Item(iCount)

            ' Step 1. make a list of all titles on each slide and make tags (to be used if
            ' there is no alternative text and when making smartart, grouped shapes, charts)
            '
            ' The tag of an earlier run is dropped first, so a slide whose title text was deleted
            ' since gets no stale prefix.
            oSlide.Tags.Delete("Accessibility_TempTitle")
            ' If a slide has more than one title placeholder with text, each one writes the same
            ' tag name in shape order, so the tag ends up holding the text of the last such shape.
            For Each oShape In oSlide.Shapes
                If oShape.Type = MsoShapeType.msoPlaceholder Then
                    Select Case oShape.PlaceholderFormat.Type
                        Case PowerPoint.PpPlaceholderType.ppPlaceholderTitle,
                                 PowerPoint.PpPlaceholderType.ppPlaceholderCenterTitle,
                                 PowerPoint.PpPlaceholderType.ppPlaceholderVerticalTitle
                            ' HasTextFrame and HasText are tri-state values, so both are compared
                            ' with msoTrue before the text is read.
                            If oShape.HasTextFrame = MsoTriState.msoTrue Then
                                If oShape.TextFrame.HasText = MsoTriState.msoTrue Then
                                    ' The whole title text becomes the prefix. For example, a
                                    ' slide titled Q3 Results later gives a chart the title "Q3
                                    ' Results: " followed by the chart label string.
                                    tempString = oShape.TextFrame.TextRange.Text
                                    ' The tag is stored on the slide, so the Save below writes
                                    ' it into the file.
                                    oSlide.Tags.Add("Accessibility_TempTitle", tempString)
                                End If
                            End If
                        Case Else
                            'do nothing
                    End Select
                End If
            Next

            ' A second pass over the same shapes, so every shape sees the finished title tag
            ' whether it comes before or after the title in the slide's shape order.
            For Each oShape In oSlide.Shapes

                ' now shape title and add altweb text based upon shape type

                Select Case oShape.Type

                    ' Free-standing charts are governed by checklist entry 1.
                    Case MsoShapeType.msoChart
                        ' Charts can have titles as well as Alternative text.
                        If ObjListBox1.GetItemChecked(1) Then
                            ' Or evaluates both sides. Comparing a String with Nothing is also
                            ' True for an empty string, so a blank title counts as missing and is
                            ' filled in. With Replace selected, any existing title is overwritten.
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Chart
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                ' HasTextFrame is tri-state, and msoTrue is -1, which If treats as
                                ' True. A chart with a text frame and text takes that text as alt
                                ' text. One with a text frame but no text keeps its alt text as it
                                ' was. Only a shape without a text frame falls back to its Name.
                                If oShape.HasTextFrame Then
                                    If oShape.TextFrame2.HasText Then
                                        oShape.AlternativeText = oShape.TextFrame2.TextRange.Text
                                    End If
                                Else
                                    oShape.AlternativeText = oShape.Name
                                    If Err.Number Then Err.Clear()
                                End If
                            End If
                        End If
                        Exit Select

                    ' Free-standing pictures and linked pictures are governed by checklist entry
                    ' 2.
                    Case MsoShapeType.msoLinkedPicture, MsoShapeType.msoPicture
                        ' Pictures and linked pictures can only have alternative text.
                        If ObjListBox1.GetItemChecked(2) Then
                            ' Pictures always take their Name as alt text. Their image content and
                            ' any link source are not read on this path.
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Picture
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                oShape.AlternativeText = oShape.Name
                                If Err.Number Then Err.Clear()
                                ' Linked pictures/images cannot receive alternative text
                                ' in native features.  If the linked picture is to be
                                ' labeled by anything other than its file name, then
                                ' use design-time code.
                            End If
                        End If
                        Exit Select

                    ' Autoshapes are governed by checklist entry 3.
                    Case MsoShapeType.msoAutoShape
                        '  Autoshapes of different types.
                        '  Only autoshapes containing text can contain alternative text.
                        '  To determine if an autoshape can contain alternative text,
                        '  check the  HasTextFrame property to see if it is -1, which
                        '  corresponds to msoTrue.
                        If ObjListBox1.GetItemChecked(3) Then
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Shape
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                ' For example, a rectangle reading Sales up gets Sales up as its
                                ' alt text, an empty rectangle with a text frame keeps its old or
                                ' empty alt text, and a shape without a text frame gets its Name.
                                If oShape.HasTextFrame Then
                                    If oShape.TextFrame2.HasText Then
                                        oShape.AlternativeText = oShape.TextFrame2.TextRange.Text
                                    End If
                                Else
                                    oShape.AlternativeText = oShape.Name
                                    If Err.Number Then Err.Clear()
                                End If
                            End If
                        End If
                        Exit Select

                    ' Groups are governed by checklist entry 4. Only the group shape itself is
                    ' labelled; its member shapes are not visited.
                    Case MsoShapeType.msoGroup
                        ' Group shapes can have alternative text, but they themselves
                        ' cannot contain text in a text frame.
                        If ObjListBox1.GetItemChecked(4) Then
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_GroupedShapes
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                ' A group has no text frame to read, so its Name is the only
                                ' source used for alt text.
                                oShape.AlternativeText = oShape.Name
                                If Err.Number Then Err.Clear()
                            End If
                        End If
                        Exit Select


                    ' Free-standing SmartArt and diagrams are governed by checklist entry 5.
                    Case MsoShapeType.msoSmartArt, MsoShapeType.msoDiagram
                        ' SmartArt is a type of group shape.
                        ' Even though it has text, none of this text can be labeled natively.
                        ' 
                        If ObjListBox1.GetItemChecked(5) Then
                            ' The outer title and the child-item titles are written together. The
                            ' children are renamed only when the outer title is being written, so
                            ' with Replace off and an existing outer title the children keep their
                            ' titles.
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then
                                oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_SmartArt
                                If oShape.HasSmartArt Then
                                    If oShape.GroupItems.Count > 0 Then
                                        ' iii is declared by the For statement itself. Group items
                                        ' are 1-based. Only items that contain text get their Name
                                        ' as a title; items without text are left untouched here.
                                        For iii = 1 To oShape.GroupItems.Count
                                            If oShape.GroupItems(iii).TextFrame2.HasText Then
                                                ' The item in the group may have alt text but we are only adding titles here so ...
                                                oShape.GroupItems(iii).Title = oShape.GroupItems(iii).Name
                                                Err.Clear()
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                            ' When the shape reports SmartArt, alt text goes on each child and not
                            ' on the outer shape. The outer AlternativeText is therefore never
                            ' written on this path, so if it is empty this test passes again on
                            ' every later run and the children are rewritten even with Replace
                            ' off.
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                If oShape.HasSmartArt Then
                                    If oShape.GroupItems.Count > 0 Then
                                        ' pick up names of shapes in group
                                        For iii = 1 To oShape.GroupItems.Count
                                            If oShape.GroupItems(iii).TextFrame2.HasText Then
                                                ' title becomes alt text
                                                oShape.GroupItems(iii).AlternativeText = oShape.GroupItems(iii).TextFrame2.TextRange.Text
                                                Err.Clear()
                                            Else
                                                ' if there is no text anywhere then use object name for alt text
                                                oShape.GroupItems(iii).AlternativeText = oShape.GroupItems(iii).Name
                                                Err.Clear()
                                            End If
                                        Next
                                    End If
                                Else
                                    ' if the smartart object has not been converted to an OLE object then it cannot
                                    ' accept its own alt text and all of the subshapes are textboxes with titles
                                    ' that cannot accept alt text but can only take titles.
                                    ' 
                                    oShape.AlternativeText = oShape.Name
                                    Err.Clear()
                                End If
                            End If
                        End If
                        Exit Select


                    ' Tables are governed by checklist entry 6 and follow the same text-or-Name
                    ' rule as charts and autoshapes.
                    Case MsoShapeType.msoTable
                        ' Tables are both text bodies and grouped objects, whose rows
                        ' can be accessed using design-time code.  Therefore, both Title
                        ' and AlternativeText textboxes exist for the groups or table.
                        '
                        If ObjListBox1.GetItemChecked(6) Then
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Table
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                If oShape.HasTextFrame Then
                                    If oShape.TextFrame2.HasText Then
                                        oShape.AlternativeText = oShape.TextFrame2.TextRange.Text
                                    End If
                                Else
                                    oShape.AlternativeText = oShape.Name
                                    If Err.Number Then Err.Clear()
                                End If
                            End If
                        End If
                        Exit Select


                    ' Text boxes are governed by checklist entry 7 and follow the same
                    ' text-or-Name rule. A text box with text gets that text repeated as its alt
                    ' text.
                    Case MsoShapeType.msoTextBox
                        ' Textboxes are text bodies in autoshapes and placeholders.
                        If ObjListBox1.GetItemChecked(7) Then
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Textbox
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                If oShape.HasTextFrame Then
                                    If oShape.TextFrame2.HasText Then
                                        oShape.AlternativeText = oShape.TextFrame2.TextRange.Text
                                    End If
                                Else
                                    oShape.AlternativeText = oShape.Name
                                    If Err.Number Then Err.Clear()
                                End If
                            End If
                        End If
                        Exit Select

                    ' Media shapes are governed by checklist entry 8. They get the video label in
                    ' their title and their Name as alt text.
                    Case MsoShapeType.msoMedia
                        ' Media pictures can have alternative text.
                        If ObjListBox1.GetItemChecked(8) Then
                            If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Video
                            If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                oShape.AlternativeText = oShape.Name
                                If Err.Number Then Err.Clear()
                            End If
                        End If
                        Exit Select

                    ' Placeholders are sorted by what they contain. Each contained kind uses the
                    ' checklist entry of the matching free-standing kind, so unchecking Charts
                    ' also skips chart placeholders.
                    Case MsoShapeType.msoPlaceholder
                        ' Placeholder objects contain other shape objects (for example, a
                        ' chart or picture).  The ContainedType property shows the type of
                        ' shape in the placeholder.
                        '
                        ' Note that if the picture is the background, it won't necessarily have
                        ' the same name as the original picture
                        '
                        Select Case oShape.PlaceholderFormat.ContainedType

                            Case MsoShapeType.msoChart
                                ' HasChart is tested first, so a placeholder whose ContainedType
                                ' is chart but which reports no chart is left untouched.
                                If oShape.HasChart Then
                                    If ObjListBox1.GetItemChecked(1) Then
                                        If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Chart
                                        If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                            If oShape.HasTextFrame Then
                                                If oShape.TextFrame2.HasText Then
                                                    oShape.AlternativeText = oShape.TextFrame2.TextRange.Text
                                                End If
                                            Else
                                                oShape.AlternativeText = oShape.Name
                                                If Err.Number Then Err.Clear()
                                            End If
                                        End If
                                    End If
                                End If
                                Exit Select

                            Case MsoShapeType.msoPicture, MsoShapeType.msoLinkedPicture
                                ' Picture placeholders that still report a text frame are passed
                                ' over, and only those without one are labelled.
                                If oShape.HasTextFrame Then
                                Else
                                    If ObjListBox1.GetItemChecked(2) Then
                                        If ReplaceExisting.Checked Or oShape.Title = Nothing Then
                                            ' For a linked picture, the file name without folder
                                            ' or extension is appended directly after the picture
                                            ' label with no separator, so a source named logo.png
                                            ' adds logo. The alt text, set below, gets the full
                                            ' source path.
                                            If oShape.PlaceholderFormat.ContainedType = MsoShapeType.msoLinkedPicture Then
                                                oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Picture & Path.GetFileNameWithoutExtension(oShape.LinkFormat.SourceFullName)
                                            Else
                                                oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Picture
                                            End If
                                        End If
                                        If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                            If oShape.PlaceholderFormat.ContainedType = MsoShapeType.msoLinkedPicture Then
                                                oShape.AlternativeText = oShape.LinkFormat.SourceFullName
                                            Else
                                                oShape.AlternativeText = oShape.Name
                                                If Err.Number Then Err.Clear()
                                            End If
                                        End If
                                    End If
                                End If
                                Exit Select

                            ' SmartArt placeholders use the same title and child-labelling rules
                            ' as free-standing SmartArt, including rewriting the children on every
                            ' run while the outer alt text stays empty.
                            Case MsoShapeType.msoSmartArt, MsoShapeType.msoDiagram
                                If ObjListBox1.GetItemChecked(5) Then
                                    If ReplaceExisting.Checked Or oShape.Title = Nothing Then
                                        oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_SmartArt
                                        If oShape.HasSmartArt Then
                                            If oShape.GroupItems.Count > 0 Then
                                                For iii = 1 To oShape.GroupItems.Count
                                                    If oShape.GroupItems(iii).TextFrame2.HasText Then
                                                        oShape.GroupItems(iii).Title = oShape.GroupItems(iii).Name
                                                        Err.Clear()
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                    If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                        If oShape.HasSmartArt Then
                                            If oShape.GroupItems.Count > 0 Then
                                                ' pick up names of shapes in group
                                                For iii = 1 To oShape.GroupItems.Count
                                                    If oShape.GroupItems(iii).TextFrame2.HasText Then
                                                        oShape.GroupItems(iii).AlternativeText = oShape.GroupItems(iii).TextFrame2.TextRange.Text
                                                        Err.Clear()
                                                    Else
                                                        oShape.GroupItems(iii).AlternativeText = oShape.GroupItems(iii).Name
                                                        If Err.Number Then Err.Clear()
                                                    End If
                                                Next
                                            End If
                                        Else
                                            oShape.AlternativeText = oShape.Name
                                            If Err.Number Then Err.Clear()
                                        End If
                                    End If
                                End If
                                Exit Select

                            ' Table placeholders use checklist entry 6 and the same text-or-Name
                            ' rule as free-standing tables.
                            Case MsoShapeType.msoTable
                                If ObjListBox1.GetItemChecked(6) Then
                                    If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Table
                                    If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                        If oShape.HasTextFrame Then
                                            If oShape.TextFrame2.HasText Then
                                                oShape.AlternativeText = oShape.TextFrame2.TextRange.Text
                                            End If
                                        Else
                                            oShape.AlternativeText = oShape.Name
                                            If Err.Number Then Err.Clear()
                                        End If
                                    End If
                                End If

                                Exit Select

                            ' Text-box placeholders use checklist entry 7 and take their own text
                            ' as alt text when they have any.
                            Case MsoShapeType.msoTextBox

                                If ObjListBox1.GetItemChecked(7) Then
                                    If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Textbox
                                    If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                        If oShape.HasTextFrame Then
                                            If oShape.TextFrame2.HasText Then
                                                oShape.AlternativeText = oShape.TextFrame2.TextRange.Text
                                            End If
                                        Else
                                            oShape.AlternativeText = oShape.Name
                                            If Err.Number Then Err.Clear()
                                        End If
                                    End If
                                End If
                                Exit Select

                            ' Media placeholders use checklist entry 8 and get their Name as alt
                            ' text.
                            Case MsoShapeType.msoMedia

                                If ObjListBox1.GetItemChecked(8) Then
                                    If ReplaceExisting.Checked Or oShape.Title = Nothing Then oShape.Title = oSlide.Tags.Item("Accessibility_TempTitle") & ": " & Resources.ResourceStrings.cMsg_Video
                                    If ReplaceExisting.Checked Or oShape.AlternativeText = Nothing Then
                                        oShape.AlternativeText = oShape.Name
                                        If Err.Number Then Err.Clear()
                                    End If
                                End If
                                Exit Select

                            ' These contained kinds, and any contained kind not matched above,
                            ' leave the placeholder untouched.
                            Case MsoShapeType.msoOLEControlObject, MsoShapeType.msoTextEffect, MsoShapeType.msoCanvas, MsoShapeType.msoScriptAnchor, MsoShapeType.msoPlaceholder
                                ' do nothing, shapes cannot be labeled
                        End Select
                    ' Any other shape type is left untouched by the automatic run.
                    Case Else
                        ' do nothing
                End Select
            Next

            ' Advances to the next slide of oSlideSrg. The loop condition re-reads Count on each
            ' pass.
            iCount = iCount + 1


        Loop

        If Err.Number Then Err.Clear()

        ' The presentation is saved on every run, even when no shape was changed or every check
        ' was off.
        oActivePres.Save()
        Cursor.Current = Cursors.Default
        ' Err was cleared before the save, so this is False only when the save failed.
        Return Err.Number = 0
    End Function

    ''' <summary>
    ''' Starts review mode. It reads the range again in the same way as Start, resets the cursors to
    ''' just before the first shape of the first slide, enables the navigation buttons and clicks
    ''' Next to show the first matching shape.
    ''' </summary>
    Private Sub Begin_Click(sender As Object, e As EventArgs) Handles Begin.Click
        If bRangeChanged Then
            If DocAll.Checked Then
                oSlideSrg = oActivePres.Slides.Range
            Else
                oSlideSrg = PPT.ActiveWindow.Selection.SlideRange
                If oSlideSrg.Count = 0 Then
                    MsgText.Text = Resources.ResourceStrings.Error_NothingSelected
                    MsgText.ForeColor = Color.Red
                    Exit Sub
                End If
            End If
        End If

        ' With iSlideIndex at 1 and iShapeIndex at 0, Next's first increment lands on shape 1 of
        ' slide 1.
        iSlideIndex = 1
        iCountAltText = 0
        iShapeIndex = 0
        iCountOrder = 0

        For i = 1 To 8
            If ObjListBox1.GetItemChecked(i) Then
                bReviewAndEdit = True
                bReplaceExisting = True
                bCanMakeInaccessible = True
                If Not ObjListBox1.GetItemChecked(7) Then bCanMakeInaccessible = False
            End If
        Next

        ' Next must be enabled before the PerformClick below, because PerformClick raises Click
        ' only on a control that can be selected. Once Begin is disabled, the cursors cannot be
        ' reset until review mode is checked again, which enables Begin.
        Begin.Enabled = False
        Button_Apply.Enabled = True
        Button_Back.Enabled = True
        Button_Next.Enabled = True

        Button_Next.PerformClick()

    End Sub

    ''' <summary>
    ''' Moves forward to the next shape whose kind is checked, and reaches the following slides by
    ''' clicking itself again. It leaves iShapeIndex on the shape it shows, so the next click
    ''' resumes from the shape after it.
    ''' </summary>
    Private Sub Button_Next_Click(sender As Object, e As EventArgs) Handles Button_Next.Click
        ' Once past the last slide, iSlideIndex is Count + 1, so further clicks return here. The
        ' boxes and oShape still hold the last shape shown.
        If iSlideIndex > oSlideSrg.Count Then Exit Sub
        ' The slide is selected in the window before any of its shapes, so the shape selection
        ' below happens on the slide being shown.
        oSlideSrg.Item(iSlideIndex).Select()

        iShapeIndex = iShapeIndex + 1
        ' Shapes.Count is read on every pass, so the loop bound follows any shapes added or
        ' removed while review is in progress.
        While iShapeIndex <= oSlideSrg.Item(iSlideIndex).Shapes.Count
            Dim oTempShape As PowerPoint.Shape = oSlideSrg.Item(iSlideIndex).Shapes.Item(iShapeIndex)

            Select Case oTempShape.Type
                Case MsoShapeType.msoChart
                    If ObjListBox1.GetItemChecked(1) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        ' Select with msoTrue replaces the current selection, so the first item of
                        ' the selection is this shape. oShape keeps it for Apply.
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                    ' A shape whose type is unchecked is passed over, and the scan goes on.
                Case MsoShapeType.msoLinkedPicture, MsoShapeType.msoPicture
                    If ObjListBox1.GetItemChecked(2) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoAutoShape
                    If ObjListBox1.GetItemChecked(3) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoGroup
                    If ObjListBox1.GetItemChecked(4) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoSmartArt, MsoShapeType.msoDiagram
                    If ObjListBox1.GetItemChecked(5) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoTable
                    If ObjListBox1.GetItemChecked(6) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoTextBox
                    If ObjListBox1.GetItemChecked(7) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoMedia
                    If ObjListBox1.GetItemChecked(8) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Next.Focus()
                        Button_Next.Select()
                        Exit Sub
                    End If
                ' Placeholders are matched by their contained kind against the same checklist
                ' entries as free-standing shapes.
                Case MsoShapeType.msoPlaceholder
                    Select Case oTempShape.PlaceholderFormat.ContainedType
                        Case MsoShapeType.msoChart
                            If ObjListBox1.GetItemChecked(1) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Next.Focus()
                                Button_Next.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoPicture, MsoShapeType.msoLinkedPicture
                            If ObjListBox1.GetItemChecked(2) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Next.Focus()
                                Button_Next.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoSmartArt, MsoShapeType.msoDiagram
                            If ObjListBox1.GetItemChecked(5) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Next.Focus()
                                Button_Next.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoTable
                            If ObjListBox1.GetItemChecked(6) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Next.Focus()
                                Button_Next.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoTextBox
                            If ObjListBox1.GetItemChecked(7) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Next.Focus()
                                Button_Next.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoMedia
                            If ObjListBox1.GetItemChecked(8) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Next.Focus()
                                Button_Next.Select()
                                Exit Sub
                            End If
                        ' These contained kinds, and any kind not matched above, fall through to
                        ' the index increment and the scan moves on to the next shape.
                        Case MsoShapeType.msoOLEControlObject, MsoShapeType.msoTextEffect, MsoShapeType.msoCanvas, MsoShapeType.msoScriptAnchor, MsoShapeType.msoPlaceholder

                        Case Else
                    End Select
                ' For a type not listed above, Next clicks itself and returns. The nested call
                ' does the increment that skips this shape and keeps scanning, so each such shape
                ' adds one level of nesting.
                Case Else

                    ' skip it
                    Button_Next.PerformClick()
                    Exit Sub
            End Select

            iShapeIndex = iShapeIndex + 1
        End While

        ' move on to the next slide
        iShapeIndex = 0
        ' The shape cursor is reset to 0 first, so the nested click starts at shape 1 of the next
        ' slide. Each slide without a match adds one level of nesting.
        iSlideIndex = iSlideIndex + 1
        If iSlideIndex > oSlideSrg.Count Then Exit Sub
        Button_Next.PerformClick()
    End Sub


    ''' <summary>
    ''' Jumps to the first checked-kind shape on the previous slide, not to the previous shape.
    ''' Slides without a match are passed by clicking Back again. For example, with three slides
    ''' after Next has run past the end, iSlideIndex is 4, so Back shows the first matching shape on
    ''' slide 3.
    ''' </summary>
    Private Sub Button_Back_Click(sender As Object, e As EventArgs) Handles Button_Back.Click

        ' The boxes and the shape Apply writes to are cleared first, so the boxes stay empty and
        ' Apply changes nothing when no matching shape is found.
        TextBox_Description.Text = ""
        TextBox_Title.Text = ""
        oShape = Nothing

        iSlideIndex = iSlideIndex - 1
        ' At the first slide the index is clamped to 1 and Back stops with empty boxes and no
        ' shape. iShapeIndex keeps its old value here, so if shape 3 of slide 1 was showing, the
        ' next Next continues from shape 4.
        If iSlideIndex <= 0 Then
            iSlideIndex = 1
            oSlideSrg.Item(iSlideIndex).Select()
            Exit Sub
        End If

        oSlideSrg.Item(iSlideIndex).Select()
        iShapeIndex = 0

        ' The scan always starts from shape 1 of the previous slide, which is why Back lands on
        ' that slide's first matching shape.
        iShapeIndex = iShapeIndex + 1
        While iShapeIndex <= oSlideSrg.Item(iSlideIndex).Shapes.Count
            Dim oTempShape As PowerPoint.Shape = oSlideSrg.Item(iSlideIndex).Shapes.Item(iShapeIndex)

            Select Case oTempShape.Type
                Case MsoShapeType.msoChart
                    If ObjListBox1.GetItemChecked(1) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoLinkedPicture, MsoShapeType.msoPicture
                    If ObjListBox1.GetItemChecked(2) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoAutoShape
                    If ObjListBox1.GetItemChecked(3) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoGroup
                    If ObjListBox1.GetItemChecked(4) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoSmartArt, MsoShapeType.msoDiagram
                    If ObjListBox1.GetItemChecked(5) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If


                Case MsoShapeType.msoTable
                    If ObjListBox1.GetItemChecked(6) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoTextBox
                    If ObjListBox1.GetItemChecked(7) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If
                Case MsoShapeType.msoMedia
                    If ObjListBox1.GetItemChecked(8) Then
                        oTempShape.Select(MsoTriState.msoTrue)
                        oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                        TextBox_Title.Text = oTempShape.Title
                        TextBox_Description.Text = oTempShape.AlternativeText
                        Button_Back.Focus()
                        Button_Back.Select()
                        Exit Sub
                    End If
                ' Placeholders are matched by contained kind, exactly as in Next.
                Case MsoShapeType.msoPlaceholder
                    Select Case oTempShape.PlaceholderFormat.ContainedType
                        Case MsoShapeType.msoChart
                            If ObjListBox1.GetItemChecked(1) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Back.Focus()
                                Button_Back.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoPicture, MsoShapeType.msoLinkedPicture
                            If ObjListBox1.GetItemChecked(2) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Back.Focus()
                                Button_Back.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoSmartArt, MsoShapeType.msoDiagram
                            If ObjListBox1.GetItemChecked(5) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)

                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Back.Focus()
                                Button_Back.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoTable
                            If ObjListBox1.GetItemChecked(6) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Back.Focus()
                                Button_Back.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoTextBox
                            If ObjListBox1.GetItemChecked(7) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Back.Focus()
                                Button_Back.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoMedia
                            If ObjListBox1.GetItemChecked(8) Then
                                oTempShape.Select(MsoTriState.msoTrue)
                                oShape = PPT.ActiveWindow.Selection.ShapeRange.Item(1)
                                TextBox_Title.Text = oTempShape.Title
                                TextBox_Description.Text = oTempShape.AlternativeText
                                Button_Back.Focus()
                                Button_Back.Select()
                                Exit Sub
                            End If
                        Case MsoShapeType.msoOLEControlObject, MsoShapeType.msoTextEffect, MsoShapeType.msoCanvas, MsoShapeType.msoScriptAnchor, MsoShapeType.msoPlaceholder
                        Case Else
                    End Select
                ' Unlike Next, an unlisted type does not click Back again; it falls through to the
                ' increment and the scan continues in this call.
                Case Else

                    ' skip it
            End Select

            iShapeIndex = iShapeIndex + 1
        End While

        ' No match was found on this slide, so the shape cursor is reset and Back clicks itself to
        ' search the slide before. It keeps going until a match is found or the clamp at slide 1
        ' stops it.
        iShapeIndex = 0
        If iSlideIndex <= 0 Then Exit Sub
        Button_Back.PerformClick()

    End Sub

    ''' <summary>
    ''' Writes both boxes to oShape exactly as they stand, so an empty box clears that property. The
    ''' change stays in the open presentation and is not saved to file here, unlike RunActions.
    ''' </summary>
    Private Sub Button_Apply_Click(sender As Object, e As EventArgs) Handles Button_Apply.Click
        On Error Resume Next
        ' Under Resume Next, when oShape is Nothing both writes fail and are skipped, and no error
        ' reaches the user.
        oShape.Title = TextBox_Title.Text
        oShape.AlternativeText = TextBox_Description.Text
        ' Focus returns to Next after each write.
        Button_Next.Focus()
        Button_Next.Select()
    End Sub

    ''' <summary>
    ''' Each click opens a new, non-modal help window whose caption joins two resource strings with
    ''' a tab.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim hlp = New frmHelp With {
                .Text = Resources.ResourceStrings.rLbl_Group7 & vbTab & Resources.ResourceStrings.rLbl_Accessible_Button
                }
        hlp.RichTextBox1.Text = Resources.ResourceStrings.frmAccessible_Help
        hlp.Show()
    End Sub

    ''' <summary>
    ''' Runs whenever the highlighted entry changes, but not when the same entry is clicked again.
    ''' </summary>
    Private Sub ObjListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ObjListBox1.SelectedIndexChanged

        Dim item As Integer = ObjListBox1.SelectedIndex

        ' The All checkbox will decide whether or not the others get selected
        Select Case item
            ' Choosing All while it is checked checks items 1 to 8. Choosing All while it is
            ' unchecked leaves the other entries as they are.
            Case 0
                If ObjListBox1.GetItemChecked(0) Then
                    For i = 1 To 8
                        ObjListBox1.SetItemChecked(i, True)
                    Next
                Else
                    ObjListBox1.SetItemChecked(0, False)
                End If
            ' Any other entry has its check flipped when it becomes the selected one, and
            ' unchecking it also unchecks All. For example, with everything checked, selecting
            ' Tables unchecks both Tables and All.
            Case Else
                If Not ObjListBox1.GetItemChecked(item) Then
                    ObjListBox1.SetItemChecked(item, True)
                Else
                    ObjListBox1.SetItemChecked(item, False)
                    ObjListBox1.SetItemChecked(0, False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Both range options set this flag, and switching between them raises both handlers. The flag
    ''' then stays True for the rest of the dialog's life, so every later Start or Begin reads the
    ''' range again.
    ''' </summary>
    Private Sub DocAll_CheckedChanged(sender As Object, e As EventArgs) Handles DocAll.CheckedChanged
        bRangeChanged = True
    End Sub

    Private Sub DocSelective_CheckedChanged(sender As Object, e As EventArgs) Handles DocSelective.CheckedChanged
        bRangeChanged = True
    End Sub

    ''' <summary>
    ''' Acts only when the option becomes checked. It enables the existing-text choices that
    ''' RunActions reads through ReplaceExisting and makes Start available again.
    ''' </summary>
    Private Sub AutoGenerate_CheckedChanged(sender As Object, e As EventArgs) Handles AutoGenerate.CheckedChanged
        If AutoGenerate.Checked = True Then
            GroupBox_ExistingText.Enabled = True
            GroupBox_ReviewAndEditPane.Enabled = False
            OK_Button.Enabled = True
            OK_Button.Select()
        End If
    End Sub

    ''' <summary>
    ''' Entering review mode disables Next, Back and Apply until Begin enables them. It also
    ''' disables Start, so RunActions cannot run while this mode is chosen.
    ''' </summary>
    Private Sub ReviewAndEdit_CheckedChanged(sender As Object, e As EventArgs) Handles ReviewAndEdit.CheckedChanged
        If ReviewAndEdit.Checked = True Then
            GroupBox_ExistingText.Enabled = False
            GroupBox_ReviewAndEditPane.Enabled = True
            Button_Next.Enabled = False
            Button_Back.Enabled = False
            Button_Apply.Enabled = False
            OK_Button.Enabled = False
            Begin.Enabled = True
            Begin.Select()
        End If
    End Sub

End Class
