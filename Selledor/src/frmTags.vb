' Lets the user edit a topic and subtopic outline of the active PowerPoint presentation as lines
' in a list box, then writes that outline back as slide tags. The list is the only working state:
' topic lines start with the topic name text, while subtopic, slide and placeholder lines start
' with ".", and a slide line carries its slide number before a colon. Load fills the list from
' existing slide tags, from sections, or from title layouts; the button handlers then edit the
' list and set IsChanged. SaveChanges walks the list top-down, attaches pending topic and subtopic
' names to the next slide line, writes the tags and saves the file. Closing asks for confirmation
' while unsaved edits remain.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Resources

Public Class frmTags
    'Setting up access to PowerPoint presentation
    Dim oPres As PowerPoint.Presentation = Globals.ThisAddin.Application.ActivePresentation
    ''' <summary>
    ''' Shared by the three loops in Load; each iteration reassigns it before use.
    ''' </summary>
    Dim thisSlide As PowerPoint.Slide
    ''' <summary>
    ''' Scratch text shared by all handlers; each handler loads the list item into it before
    ''' parsing, so no value is meant to carry over between handlers.
    ''' </summary>
    Dim PrevItemText As String
    Dim currentSect As Integer
    ''' <summary>
    ''' Set by every editing handler, even when the edit is rejected, and cleared only by
    ''' SaveChanges; Closing reads it to decide whether to prompt.
    ''' </summary>
    Dim IsChanged As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Prompts only when edits are unsaved; Yes lets the close go ahead and drops the edits, No
    ''' cancels the close.
    ''' </summary>
    Private Sub frmTags_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If IsChanged Then
            Dim response As DialogResult = MessageBox.Show(ResourceStrings.frmTags_Closing, ResourceStrings.cMsg_Confirm, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' The empty Yes branch is deliberate: leaving e.Cancel false lets the form close
            ' without saving.
            If response = DialogResult.Yes Then
            ElseIf response = DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the list in one of three ways: from the per-slide tags when the marker tag on slide 1
    ''' is set, else from section names, else from title-like layouts. Every branch emits at least
    ''' one slide line per slide, which SaveChanges and SelectedIndexChanged need to map lines back
    ''' to slides.
    ''' </summary>
    Private Sub frmTags_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initial load of topic sorter

        Dim oTag As String
        Dim sTopic As String
        Dim sSubTopic As String
        Dim sDoNotExtract As String

        Dim bTopicTagsExist As Boolean = False

        Try
            'check is presentation has the tag (that means that topics have been instantiated)
            oTag = Me.oPres.Slides(1).Tags(cTagTopicExists)

            ' Slides is 1-based, so a presentation without slides ends in the Catch below. Any
            ' non-empty value of this tag selects the tag-reading branch below.
            If Me.oPres.Slides(1).Tags(cTagTopicExists) <> "" Then
                bTopicTagsExist = True
            End If

            Dim slideNum As Integer
            Dim currentSection As Integer = 0

            ' The wait cursor is reset only on the success path; the Catch leaves it to the
            ' framework.
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            ' Clears the message box only while it still shows the initial text, so an earlier
            ' message is kept.
            If MsgText.Text = ResourceStrings.frmTags_InitialMsgText Then
                MsgText.Text = ""
            End If

            MsgText.ForeColor = Color.Blue

            ' Starts False and is reset after each slide, so each slide decides on its own whether
            ' it needs a bare slide line.
            Dim bHasAnyTextPlaceholder As Boolean

            ' The tag branch runs when the marker tag equals cTagTopicExistsNo or is non-empty at
            ' all; only an empty marker falls through to sections or layouts.
            If oTag = cTagTopicExistsNo Or bTopicTagsExist = True Then
                For slideNum = 1 To Me.oPres.Slides.Count

                    ' Cleared per slide so a tag read for one slide cannot leak into the next.
                    sTopic = Nothing
                    sSubTopic = Nothing
                    sDoNotExtract = Nothing

                    thisSlide = Me.oPres.Slides(slideNum)

                    sTopic = thisSlide.Tags(cTagPPTTopic)
                    sSubTopic = thisSlide.Tags(cTagPPTSubTopic)
                    sDoNotExtract = thisSlide.Tags(cTagDoNotExtract)

                    ' Topic and subtopic lines are added before the slide's own line, which is the
                    ' order SaveChanges relies on when it attaches pending names to the next slide
                    ' line.
                    If sTopic <> "" Then
                        listBox1.Items.Add(ResourceStrings.Doc_TopicName + " " + sTopic)
                    End If

                    If sSubTopic <> "" Then
                        listBox1.Items.Add("." + ResourceStrings.Doc_SubTopicName + " " + sSubTopic)
                    End If

                    'add PowerPoint placeholders available
                    For Each oSh As Microsoft.Office.Interop.PowerPoint.Shape In thisSlide.Shapes
                        'loop thru placeholders that could serve as SubTopic
                        If oSh.Type = MsoShapeType.msoPlaceholder Then

                            Select Case oSh.PlaceholderFormat.Type
                                Case PowerPoint.PpPlaceholderType.ppPlaceholderTitle, PowerPoint.PpPlaceholderType.ppPlaceholderCenterTitle, PowerPoint.PpPlaceholderType.ppPlaceholderVerticalTitle
                                    If oSh.HasTextFrame = MsoTriState.msoTrue Then
                                        If oSh.TextFrame.HasText = MsoTriState.msoTrue Then
                                            ' With slide text S, slide 3 titled Intro gives ".S 3:
                                            ' Intro"; a slide with more than one title placeholder
                                            ' gets one line per placeholder.
                                            listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ": " + oSh.TextFrame.TextRange.Text)
                                        Else
                                            listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ":")
                                        End If
                                        bHasAnyTextPlaceholder = True

                                    End If

                                Case Else

                            End Select

                        End If

                    Next

                    ' Slides without a title placeholder still get a bare ".S n:" line so they can
                    ' be selected, tagged and excluded.
                    If bHasAnyTextPlaceholder = False Then
                        listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ":")
                    End If

                    ' Prefixes the last item added, which is this slide's line. With exclusion
                    ' text X, ".S 3: Intro" becomes ".X .S 3: Intro".
                    If sDoNotExtract <> "" Then
                        PrevItemText = listBox1.Items(listBox1.Items.Count - 1)
                        listBox1.Items(listBox1.Items.Count - 1) = "." + ResourceStrings.Tags_DoNotExtract + " " + PrevItemText
                    End If

                    bHasAnyTextPlaceholder = False

                Next slideNum

            ElseIf Me.oPres.SectionProperties.Count > 0 Then

                'Get info using sections
                For slideNum = 1 To Me.oPres.Slides.Count
                    ' In this branch topics come from section names and no tags are read, so
                    ' exclusion prefixes never appear here.
                    thisSlide = Me.oPres.Slides(slideNum)
                    ' currentSection starts at 0 and SectionIndex starts at 1, so the first slide
                    ' always emits a topic line. After that there is one topic line per change of
                    ' section.
                    If thisSlide.SectionIndex <> currentSection Then
                        currentSection = thisSlide.SectionIndex
                        ' SectionProperties.Name is 1-based, matching SectionIndex directly.
                        listBox1.Items.Add(ResourceStrings.Doc_TopicName + " " + Me.oPres.SectionProperties.Name(currentSection))
                    End If
                    ' Title-like layouts get a placeholder subtopic line ahead of their slide line
                    ' for the user to rename.
                    Select Case thisSlide.Layout ' Checks if it is a Topic Slide
                        Case PowerPoint.PpSlideLayout.ppLayoutTitle, PowerPoint.PpSlideLayout.ppLayoutTitleOnly, PowerPoint.PpSlideLayout.ppLayoutVerticalTitleAndText, PowerPoint.PpSlideLayout.ppLayoutVerticalTitleAndTextOverChart
                            listBox1.Items.Add("." + ResourceStrings.frmTags_AddSubtopic)
                        Case Else

                    End Select
                    For Each oSh As Microsoft.Office.Interop.PowerPoint.Shape In thisSlide.Shapes
                        'loop thru placeholders that could serve as SubTopic
                        If oSh.Type = MsoShapeType.msoPlaceholder Then

                            Select Case oSh.PlaceholderFormat.Type
                                Case PowerPoint.PpPlaceholderType.ppPlaceholderTitle, PowerPoint.PpPlaceholderType.ppPlaceholderCenterTitle, PowerPoint.PpPlaceholderType.ppPlaceholderVerticalTitle
                                    If oSh.HasTextFrame = MsoTriState.msoTrue Then
                                        If oSh.TextFrame.HasText = MsoTriState.msoTrue Then
                                            listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ": " + oSh.TextFrame.TextRange.Text)
                                        Else
                                            listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ":")
                                        End If
                                        bHasAnyTextPlaceholder = True

                                    End If

                                Case Else

                            End Select

                        End If
                    Next
                    If bHasAnyTextPlaceholder = False Then
                        listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ":")
                    End If
                    bHasAnyTextPlaceholder = False
                Next
            Else
                ' Without tags or sections, each title-like layout gets both a placeholder topic
                ' and a placeholder subtopic line.
                For slideNum = 1 To Me.oPres.Slides.Count
                    thisSlide = Me.oPres.Slides(slideNum)
                    Select Case thisSlide.Layout ' Checks if it is a Topic Slide
                        Case PowerPoint.PpSlideLayout.ppLayoutTitle, PowerPoint.PpSlideLayout.ppLayoutTitleOnly, PowerPoint.PpSlideLayout.ppLayoutVerticalTitleAndText, PowerPoint.PpSlideLayout.ppLayoutVerticalTitleAndTextOverChart
                            listBox1.Items.Add(ResourceStrings.frmTags_AddTopic)
                            listBox1.Items.Add("." + ResourceStrings.frmTags_AddSubtopic)
                        Case Else

                    End Select
                    For Each oSh As Microsoft.Office.Interop.PowerPoint.Shape In thisSlide.Shapes
                        'loop thru placeholders that could serve as SubTopic
                        If oSh.Type = MsoShapeType.msoPlaceholder Then

                            Select Case oSh.PlaceholderFormat.Type
                                Case PowerPoint.PpPlaceholderType.ppPlaceholderTitle, PowerPoint.PpPlaceholderType.ppPlaceholderCenterTitle, PowerPoint.PpPlaceholderType.ppPlaceholderVerticalTitle
                                    If oSh.HasTextFrame = MsoTriState.msoTrue Then
                                        If oSh.TextFrame.HasText = MsoTriState.msoTrue Then
                                            listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ": " + oSh.TextFrame.TextRange.Text)
                                        Else
                                            listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ":")
                                        End If
                                        bHasAnyTextPlaceholder = True

                                    End If

                                Case Else

                            End Select

                        End If
                    Next
                    If bHasAnyTextPlaceholder = False Then
                        listBox1.Items.Add("." + ResourceStrings.cMsg_Slide + " " + CType(thisSlide.SlideNumber, String) + ":")
                    End If
                    bHasAnyTextPlaceholder = False
                Next
            End If
            ' Selects the first slide in the PowerPoint window once the list is built.
            Me.oPres.Slides(1).Select()

            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' Any failure, including a presentation with no slides (Slides(1) fails), is shown in
            ' red instead of being raised.
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Moves the PowerPoint selection to the slide named by a slide line, or copies a topic or
    ''' subtopic name into TopicName for editing. Also runs whenever another handler calls
    ''' SetSelected.
    ''' </summary>
    Private Sub listBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listBox1.SelectedIndexChanged
        'Place the selected Listbox item text inside the text box: This makes things easier
        Dim SelectedIndex As Integer
        Dim indx As Integer

        ' The index is -1 when the selection is cleared, for example by ReplaceName or
        ' ExtractToggle.
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        SelectedIndex = ListBox1.SelectedIndex

        PrevItemText = ListBox1.Items(SelectedIndex)

        ' Slide lines are tested first, so a slide whose title happens to contain the topic word
        ' is still treated as a slide.
        If PrevItemText.Contains("." + ResourceStrings.cMsg_Slide) Then
            ' Any failure while parsing the number or selecting the slide is skipped silently and
            ' the handler continues.
            On Error Resume Next
            PrevItemText = Trim(PrevItemText)
            PrevItemText = Replace(PrevItemText, "." + ResourceStrings.Tags_DoNotExtract + " ", "")
            PrevItemText = Replace(PrevItemText, "." + ResourceStrings.cMsg_Slide, "") 'take out Slide
            ' Worked example with slide text S and exclusion text X: ".X .S 3: Intro" trims to
            ' itself, loses ".X " and ".S" to become " 3: Intro", the colon is at index 2, Left
            ' keeps " 3", and the conversion gives slide 3.
            indx = PrevItemText.IndexOf(":") 'find the : and delete everything to the right of it
            PrevItemText = Strings.Left(PrevItemText, indx) 'we are left with just digits
            indx = PrevItemText 'this is recasting Previtem as an integer
            Me.oPres.Slides(indx).Select() ' Selects the correspondent slide, so it can be changed on screen
            ' Clearing TopicName for slide lines is what makes MoveUp and MoveDown refuse to move
            ' them.
            TopicName.Text = Nothing
        ElseIf PrevItemText.Contains(ResourceStrings.Doc_TopicName) Then
            ' Only the topic word is removed; the separating space goes with the Trim.
            PrevItemText = Replace(PrevItemText, ResourceStrings.Doc_TopicName, "")
            TopicName.Text = Trim(PrevItemText)
        ElseIf PrevItemText.Contains(ResourceStrings.Doc_SubTopicName) Then
            PrevItemText = Replace(PrevItemText, "." + ResourceStrings.Doc_SubTopicName, "")
            TopicName.Text = Trim(PrevItemText)
        End If
    End Sub

    ''' <summary>
    ''' Inserts a topic line with a placeholder subtopic line under it, above the selected line.
    ''' Both are inserted at idx, subtopic first, so for idx 4 the topic ends at 4 and the subtopic
    ''' at 5.
    ''' </summary>
    Private Sub AddTopic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTopic.Click
        Try
            MsgText.Text = ""
            MsgText.ForeColor = Color.Blue
            ' With nothing selected idx is -1, Insert throws, and the Catch shows the message.
            Dim idx As Integer = ListBox1.SelectedIndex
            ' In VB an empty text box compares equal to Nothing, so an empty name also takes this
            ' branch.
            If TopicName.Text = Nothing Then
                ListBox1.Items.Insert(idx, "." + ResourceStrings.frmTags_AddSubtopic)
                ListBox1.Items.Insert(idx, ResourceStrings.frmTags_AddTopic)
                ' Selecting the new topic line fires SelectedIndexChanged, which loads its name
                ' into TopicName.
                ListBox1.SetSelected(idx, True)
                MsgText.Text = ResourceStrings.frmTags_ReplaceBothNames
                IsChanged = True
                Exit Sub
            Else
                ListBox1.Items.Insert(idx, "." + ResourceStrings.frmTags_AddSubtopic)
                ListBox1.Items.Insert(idx, ResourceStrings.Doc_TopicName + " " + TopicName.Text)
                ListBox1.SetSelected(idx, True)
                MsgText.Text = ResourceStrings.frmTags_ReplaceSubtopicName
            End If
            'Global Variable
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Removes only a selected topic line; its subtopic and slide lines stay where they are. Any
    ''' other line is refused with a beep.
    ''' </summary>
    Private Sub RemoveTopic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveTopic.Click
        Try
            Dim idx As Integer = ListBox1.SelectedIndex
            MsgText.Text = ""
            MsgText.ForeColor = Color.Blue
            ' With no selection Items(-1) throws and the Catch reports it.
            PrevItemText = ListBox1.Items(idx)

            If PrevItemText.StartsWith(ResourceStrings.Doc_TopicName) Then
                ListBox1.Items.RemoveAt(idx)
                TopicName.Text = Nothing
            Else
                Beep()
                MsgText.Text = ResourceStrings.frmTags_Invalid
                MsgText.ForeColor = Color.Red
            End If
            'Global Variable
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a subtopic line above the selection, using TopicName as its name or a placeholder
    ''' when it is empty.
    ''' </summary>
    Private Sub AddSubTopic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddSubTopic.Click
        Try
            MsgText.Text = ""
            MsgText.ForeColor = Color.Blue
            Dim idx As Integer = ListBox1.SelectedIndex
            If TopicName.Text = Nothing Then
                ListBox1.Items.Insert(idx, "." + ResourceStrings.frmTags_AddSubtopic)
                ListBox1.SetSelected(idx, True)
                MsgText.Text = ResourceStrings.frmTags_ReplaceSubtopicName
                IsChanged = True
                Exit Sub
            Else
                ' This path does not reselect, so TopicName is cleared here directly.
                ListBox1.Items.Insert(idx, "." + ResourceStrings.Doc_SubTopicName + " " + TopicName.Text)
                TopicName.Text = Nothing
            End If
            'Global Variable
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors RemoveTopic for lines that start with "." and the subtopic word.
    ''' </summary>
    Private Sub RemoveSubTopic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveSubTopic.Click
        Try
            Dim idx As Integer = ListBox1.SelectedIndex
            MsgText.Text = ""
            MsgText.ForeColor = Color.Blue
            PrevItemText = ListBox1.Items(idx)

            If PrevItemText.StartsWith("." + ResourceStrings.Doc_SubTopicName) Then
                ListBox1.Items.RemoveAt(idx)
                TopicName.Text = Nothing
            Else
                Beep()
                MsgText.Text = ResourceStrings.frmTags_Invalid
                MsgText.ForeColor = Color.Red
            End If
            'Global Variable
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected line with the one above and keeps the selection on the moved line.
    ''' </summary>
    Private Sub MoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveUp.Click
        Try
            Dim prevIdx As Integer
            Dim prevItem As String
            Dim idx As Integer = ListBox1.SelectedIndex
            ' Rejects both no selection (-1) and the first line (0), which has nothing above it.
            If idx < 1 Then
                Beep()
                MsgText.Text = ResourceStrings.frmTags_Invalid
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            MsgText.Text = Nothing
            MsgText.ForeColor = Color.Blue

            ' TopicName is empty after selecting a slide line, so this check in practice limits
            ' moves to topic and subtopic lines.
            If TopicName.Text = Nothing Then
                MsgText.Text = ResourceStrings.frmTags_MoveError
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If
            If idx = 0 Then Exit Sub
            prevIdx = idx - 1 ' watch the spelling on this one! Easy to confuse MoveDown code
            prevItem = ListBox1.Items(prevIdx)
            ListBox1.Items(prevIdx) = ListBox1.Items(idx)
            ListBox1.Items(idx) = prevItem
            ' Reselecting fires SelectedIndexChanged, which refills TopicName, so the same line
            ' can be moved again at once.
            ListBox1.SetSelected(prevIdx, True)
            'Global Variable
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected line with the one below, under the same rules as MoveUp.
    ''' </summary>
    Private Sub MoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveDown.Click
        Try
            Dim nextItem As Integer
            Dim nextItemText As String
            MsgText.Text = Nothing
            MsgText.ForeColor = Color.Blue
            Dim idx As Integer = ListBox1.SelectedIndex
            If idx < 0 Then 'No line selected
                Beep()
                MsgText.Text = ResourceStrings.frmTags_Invalid
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If
            If TopicName.Text = Nothing Then
                MsgText.Text = ResourceStrings.frmTags_MoveError
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If
            ' The last line is ignored without a message, unlike the no-selection case.
            If idx = ListBox1.Items.Count - 1 Then Exit Sub 'Can't move the last line down
            nextItem = idx + 1 ' watch the spelling on this one! Easy to confuse MoveUp code
            nextItemText = ListBox1.Items(nextItem)
            ListBox1.Items(nextItem) = ListBox1.Items(idx)
            ListBox1.Items(idx) = nextItemText
            ListBox1.SetSelected(nextItem, True)
            'Global Variable
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the selected topic or subtopic line with the text now in TopicName; slide and
    ''' placeholder lines are left as they are. The selection is cleared afterwards.
    ''' </summary>
    Private Sub ReplaceName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceName.Click
        Try
            Dim idx As Integer = ListBox1.SelectedIndex
            MsgText.Text = ""
            MsgText.ForeColor = Color.Blue

            If idx < 0 Then
                Beep()
                MsgText.Text = ResourceStrings.frmTags_Invalid
                MsgText.ForeColor = Color.Red
                ListBox1.SelectedItems.Clear()
                Exit Sub
            End If
            PrevItemText = ListBox1.Items(idx)
            If PrevItemText.StartsWith(ResourceStrings.Doc_TopicName) Then
                ' An empty TopicName leaves a topic line with no name, which SaveChanges then
                ' skips as having no pending topic.
                ListBox1.Items(idx) = ResourceStrings.Doc_TopicName + " " + TopicName.Text
                TopicName.Text = Nothing
            ElseIf PrevItemText.StartsWith("." + ResourceStrings.Doc_SubTopicName) Then
                ListBox1.Items(idx) = "." + ResourceStrings.Doc_SubTopicName + " " + TopicName.Text
                TopicName.Text = Nothing
            End If
            ListBox1.SelectedItems.Clear()
            'Global Variable
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the exclusion prefix on the selected line; only lines that already carry it or are
    ''' slide lines are changed.
    ''' </summary>
    Private Sub ExtractToggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractToggle.Click
        Try

            Dim idx As Integer = ListBox1.SelectedIndex
            ' No selection is rejected.
            If idx < 0 Then
                Beep()
                MsgText.Text = ResourceStrings.frmTags_Invalid
                MsgText.ForeColor = Color.Red
                ListBox1.SelectedItems.Clear()
                Exit Sub
            End If

            MsgText.Text = ""
            MsgText.ForeColor = Color.Blue


            PrevItemText = ListBox1.Items(idx)
            TopicName.Text = Nothing

            ' Checked before the slide test, so a prefixed slide line is turned off rather than
            ' prefixed twice.
            If PrevItemText.Contains(ResourceStrings.Tags_DoNotExtract) Then
                'Turning Off
                PrevItemText = LTrim(PrevItemText)
                PrevItemText = Replace(PrevItemText, "." + ResourceStrings.Tags_DoNotExtract + " ", "")
                ListBox1.Items(idx) = PrevItemText
            ElseIf PrevItemText.Contains("." + ResourceStrings.cMsg_Slide) Then
                'Turning On
                ListBox1.Items(idx) = "." + ResourceStrings.Tags_DoNotExtract + " " + PrevItemText
            End If
            'Global
            IsChanged = True
        Catch ex As Exception
            'No need to raise an error here
            MsgText.Text = ex.Message
            MsgText.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Opens a non-modal help window filled from resource strings.
    ''' </summary>
    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
        Dim oHelp As New Selledor.frmHelp
        oHelp.Text = ResourceStrings.Help_WithTOCMarker
        oHelp.RichTextBox1.Text = ResourceStrings.Help_WithTOCMarkerText
        oHelp.Show()
    End Sub

    ''' <summary>
    ''' Rebuilds every topic, subtopic and exclusion tag from the list, then saves the presentation.
    ''' Topic and subtopic names are held until the next slide line, which receives them. Example:
    ''' "T Intro", ".ST Basics", ".S 2: Welcome", ".S 3: More" tags slide 2 with topic Intro and
    ''' subtopic Basics and leaves slide 3 untagged.
    ''' </summary>
    Private Sub SaveChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveChanges.Click
        Dim StoreTopName, StoreSTopName As String
        Dim DoNotExtract As Boolean
        Dim bTagAdded As Boolean
        Dim slideNumber As Integer
        Dim indx As Integer

        StoreTopName = Nothing
        StoreSTopName = Nothing

        ' Called before the per-slide tags are cleared.
        Globals.ThisAddin.TagReset(True)
        ' Old tags are removed from every slide first, so only lines still present in the list
        ' produce tags.
        For Each s As PowerPoint.Slide In oPres.Slides
            s.Tags.Delete(cTagPPTTopic) : s.Tags.Delete(cTagPPTSubTopic) : s.Tags.Delete(cTagDoNotExtract)
        Next

        For i = 0 To Me.ListBox1.Items.Count - 1
            PrevItemText = Me.ListBox1.Items(i)

            ' A second topic line before any slide line replaces the pending name, and a name with
            ' no slide line after it is dropped.
            If PrevItemText.StartsWith(ResourceStrings.Doc_TopicName) Then
                PrevItemText = Trim(PrevItemText)
                PrevItemText = Replace(PrevItemText, ResourceStrings.Doc_TopicName, "") 'take out the word tag
                StoreTopName = Trim(PrevItemText)

            ElseIf PrevItemText.StartsWith("." + ResourceStrings.Doc_SubTopicName) Then

                PrevItemText = Trim(PrevItemText)
                PrevItemText = Replace(PrevItemText, "." + ResourceStrings.Doc_SubTopicName, "") 'take out the word tag
                StoreSTopName = Trim(PrevItemText)
            End If

            ' Tested on PrevItemText as left by the branches above, so a topic or subtopic line
            ' adds no slide tags here.
            If PrevItemText.Contains("." + ResourceStrings.cMsg_Slide) Then

                If PrevItemText.Contains(ResourceStrings.Tags_DoNotExtract) Then
                    'Turning Off
                    PrevItemText = LTrim(PrevItemText)
                    PrevItemText = Replace(PrevItemText, "." + ResourceStrings.Tags_DoNotExtract + " ", "")
                    ' Held only until this slide line is written, then reset below.
                    DoNotExtract = True
                End If

                PrevItemText = Trim(PrevItemText)
                PrevItemText = Replace(PrevItemText, "." + ResourceStrings.cMsg_Slide, "") 'for each item or searched string use the same procedure
                indx = PrevItemText.IndexOf(":") 'find the : and delete everything to the right of it
                PrevItemText = Strings.Left(PrevItemText, indx) 'we are left with just digits
                ' Implicit conversion from text to Integer, as in SelectedIndexChanged.
                slideNumber = PrevItemText 'this is recasting Previtem as an integer

                ' Pending names are cleared after use so each name is written to one slide only.
                If StoreTopName <> Nothing Then
                    oPres.Slides(slideNumber).Tags.Add(cTagPPTTopic, StoreTopName) 'ok topic - use slide number to add the tags to the slides
                    bTagAdded = True
                    StoreTopName = Nothing
                End If
                If StoreSTopName <> Nothing Then
                    oPres.Slides(slideNumber).Tags.Add(cTagPPTSubTopic, StoreSTopName) 'subtopic, tag 3 to add the tags to the slides
                    bTagAdded = True
                    StoreSTopName = Nothing
                End If
                If DoNotExtract = True Then
                    ' "Y" is the value the document build compares to skip the slide.
                    oPres.Slides(slideNumber).Tags.Add(cTagDoNotExtract, "Y")
                    bTagAdded = True
                    DoNotExtract = False
                End If
            End If
        Next

        ' The marker on slide 1 is what makes the next Load read tags; it is removed when no tag
        ' was written, so Load then falls back to sections or layouts.
        If bTagAdded = True Then
            oPres.Slides(1).Tags.Add(cTagTopicExists, cTagTopicExistsYES)
        Else
            oPres.Slides(1).Tags.Delete(cTagTopicExists)
        End If

        ' Saves the file right away, so the tag changes are written to disk and not only held in
        ' memory.
        oPres.Save()
        Beep()
        MsgText.Text = ResourceStrings.frmTags_Save
        Me.IsChanged = False
    End Sub

    ''' <summary>
    ''' Removes all topic and subtopic lines and strips exclusion prefixes from the list only; slide
    ''' tags stay unchanged until SaveChanges runs.
    ''' </summary>
    Private Sub EraseTOCMarkers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EraseTOCMarkers.Click
        ' Walks backwards so RemoveAt does not shift lines that have not been visited yet.
        For i = Me.ListBox1.Items.Count - 1 To 0 Step -1
            PrevItemText = Me.ListBox1.Items(i)
            If PrevItemText.StartsWith(ResourceStrings.Doc_TopicName) Or PrevItemText.StartsWith("." + ResourceStrings.Doc_SubTopicName) Then Me.ListBox1.Items.RemoveAt(i)
            ' Strips the exclusion prefix so that slide lines remain parseable by SaveChanges.
            If PrevItemText.Contains(ResourceStrings.Tags_DoNotExtract) Then
                PrevItemText = LTrim(PrevItemText)
                PrevItemText = Replace(PrevItemText, "." + ResourceStrings.Tags_DoNotExtract + " ", "")
                Me.ListBox1.Items(i) = PrevItemText
            End If
        Next
        Beep()
        MsgText.Text = ResourceStrings.frmTags_Erased
        Me.IsChanged = True
    End Sub

    ''' <summary>
    ''' Closing this way still runs the unsaved-changes prompt in frmTags_Closing.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub
End Class
