' Helpers for PowerPoint speaker notes: they insert role templates and labels into the selected
' notes text, store a slide's minutes as a slide tag, and check notes into a text report on the
' user's desktop. The minutes tag set by SetSlideTimeTag is read back by InsertNoteLabel and
' ValidateSlideNotes, and ValidateSlideNotes also rewrites Time paragraphs to match it.
' RunNotesValidation calls ValidateSlideNotes once per chosen slide, passing a running minute
' total by reference, then appends the total and reports the outcome. The two text-inserting
' functions act only in Notes Page view and otherwise show a warning and return False.
Imports Selledor
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Namespace Global.SlideNotes
Module SlideNotesTools
    ''' <summary>
    ''' Taken once when the module is first used and shared by every function here, unlike the
    ''' presentation property below.
    ''' </summary>
    Private pptApp As PowerPoint.Application = Globals.ThisAddin.Application
    ''' <summary>
    ''' Read at each use, so every call works on the presentation that is active when it runs.
    ''' </summary>
    Private ReadOnly Property presentation As PowerPoint.Presentation
        Get
            Return pptApp.ActivePresentation
        End Get
    End Property
    ''' <summary>
    ''' Shared slot overwritten by RunNotesValidation and SetSlideTimeTag just before each use, so
    ''' no value carries meaning between calls.
    ''' </summary>
    Private currentSlide As PowerPoint.Slide


    ''' <summary>
    ''' Replaces the current notes selection with a role template whose four paragraphs are
    ''' formatted as heading, instructions, heading, comments. Any role that matches neither
    ''' looked-up name, including an empty one, gets the producer template.
    ''' </summary>
    Public Function ApplyRoleLabel(ByRef role As String) As Boolean
        Dim hasSelection As Boolean = False

        If pptApp.ActiveWindow.ActivePane.ViewType = PowerPoint.PpViewType.ppViewNotesPage Then
            ' Text that was selected is copied to the clipboard before the template overwrites it,
            ' so it can be pasted back at the end; an empty selection copies nothing.
            If pptApp.ActiveWindow.Selection.TextRange2.Length = 0 Then
                hasSelection = False
            Else
                hasSelection = True
                pptApp.ActiveWindow.Selection.Copy()
            End If

            Dim notesRange As PowerPoint.TextRange
            notesRange = pptApp.ActiveWindow.Selection.TextRange
            If (role = StringLookup.StringLookup.GetString(37822)) Then
                notesRange.Text = Resources.ResourceStrings.Notes_Presenter & StringLookup.StringLookup.GetString(31074)
            ElseIf (role = StringLookup.StringLookup.GetString(37844)) Then
                notesRange.Text = Resources.ResourceStrings.Notes_Participant & StringLookup.StringLookup.GetString(31074)
            Else
                notesRange.Text = Resources.ResourceStrings.Notes_Producer & StringLookup.StringLookup.GetString(31074)
            End If

            'Set headings
            notesRange.Paragraphs(1, -1).Font.Color.RGB = RGB(0, 0, 255)
            ' Paragraphs 1 and 3 are the headings, shown blue and bold; paragraphs 2 and 4 are
            ' reset to black and not bold so typed text does not inherit the heading style.
            notesRange.Paragraphs(1, -1).Font.Bold = True
            notesRange.Paragraphs(3, -1).Font.Color.RGB = RGB(0, 0, 255)
            notesRange.Paragraphs(3, -1).Font.Bold = True
            'Set comments black
            notesRange.Paragraphs(4, -1).Font.Color.RGB = RGB(0, 0, 0)
            notesRange.Paragraphs(4, -1).Font.Bold = False
            'Set instructions black
            notesRange.Paragraphs(2, -1).Font.Color.RGB = RGB(0, 0, 0)
            notesRange.Paragraphs(2, -1).Font.Bold = False

            'Select actor Text for typing
            notesRange.Paragraphs(2, -1).Select()
            notesRange = Nothing
            If hasSelection Then pptApp.ActiveWindow.Selection.TextRange2.Paste()
            Return True
        Else
            Dim message As String = Resources.ResourceStrings.Notes_Error
            ShowWarning(message)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Yes (6) checks only the slide in the current selection and No (7) checks every slide in
    ''' order; Cancel or closing the box returns True with no report written. This returns True on
    ''' every path, whatever the check found.
    ''' </summary>
    Public Function RunNotesValidation() As Boolean

        Dim hasErrors As Boolean
        Dim totalMinutes As Decimal
        Dim hours As Decimal
        Dim slideNo As Integer
        Dim answer As Integer = MsgBox(Resources.ResourceStrings.Notes_Validate_Msg, vbYesNoCancel, Selledor.ThisAddin.ProductName)
        Dim minutes As Decimal
        Dim reportFile As String

        ' The report name combines a resource prefix, a looked-up separator, the presentation name
        ' without its extension and a looked-up suffix.
        reportFile = Resources.ResourceStrings.Notes_Validation & StringLookup.StringLookup.GetString(29866) & IO.Path.GetFileNameWithoutExtension(presentation.Name) & StringLookup.StringLookup.GetString(37866)
        ' Any earlier report is deleted because every later write appends; this happens before the
        ' answer is examined, so a Cancel also removes it.
        If IO.File.Exists(Selledor.ThisAddin.UserDeskTop & reportFile) Then IO.File.Delete(Selledor.ThisAddin.UserDeskTop & reportFile)
        Dim report As String
        Select Case answer
            Case 6  ' Current Slide
                currentSlide = presentation.Slides(pptApp.ActiveWindow.Selection.SlideRange.SlideIndex)
                If Not ValidateSlideNotes(currentSlide, reportFile, totalMinutes) Then
                    hasErrors = True
                End If

            Case 7   'All Slides
                For slideNo = 1 To presentation.Slides.Count
                    currentSlide = presentation.Slides(slideNo)
                    If Not ValidateSlideNotes(currentSlide, reportFile, totalMinutes) Then
                        hasErrors = True
                    End If
                Next

            Case Else
                Return True
        End Select
        report = Nothing
        ' Splits the summed minutes into whole hours and leftover minutes, e.g. 135 gives hours 2
        ' and minutes 15; below 60, hours keeps its default of 0.
        If totalMinutes >= 60 Then
            hours = Decimal.Truncate(totalMinutes / 60)
            minutes = totalMinutes - hours * 60
        Else
            minutes = totalMinutes
        End If
        report = Environment.NewLine & Resources.ResourceStrings.Notes_TotalTime & StringLookup.StringLookup.GetString(22244) & hours & StringLookup.StringLookup.GetString(22244) & Resources.ResourceStrings.Notes_Hours & StringLookup.StringLookup.GetString(22244) & minutes _
                         & StringLookup.StringLookup.GetString(22244) & Resources.ResourceStrings.Notes_Minutes & Environment.NewLine
        ' The total is appended after all slide sections written by ValidateSlideNotes.
        IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, report)

        ' hasErrors is set when any checked slide had a role whose instruction and comment counts
        ' differ.
        If Not hasErrors Then

            MsgBox(Resources.ResourceStrings.Notes_NoErrors & StringLookup.StringLookup.GetString(31208) & Resources.ResourceStrings.Notes_Validate_Report, vbInformation, Selledor.ThisAddin.ProductName)
        Else
            MsgBox(Resources.ResourceStrings.Notes_ErrorsExist & StringLookup.StringLookup.GetString(31208) & Resources.ResourceStrings.Notes_Validate_Report, vbExclamation, Selledor.ThisAddin.ProductName)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds the slide's tagged minutes to totalMinutes, counts labelled paragraphs in notes
    ''' placeholder 2, rewrites Time paragraphs and appends this slide's section to the report.
    ''' Returns False only when some role's counts do not match.
    ''' </summary>
    Private Function ValidateSlideNotes(ByRef slide As PowerPoint.Slide, ByRef reportFile As String, ByRef totalMinutes As Decimal) As Boolean
        Dim paragraphNo As Integer
        Dim presenterInstructions As Integer
        Dim presenterComments As Integer
        Dim participantInstructions As Integer
        Dim participantComments As Integer
        Dim producerInstructions As Integer
        Dim producerComments As Integer

        Dim reportLine As String = Nothing
        Dim noNotesArea As Boolean         'No Physical Notes area
        Dim somethingMissing As Boolean      'Something is missing in notes area.
        Dim paragraphText As String      'Paragraph Text
        Dim slideMinutes As Integer 'Slide Time

        ' A missing tag reads as an empty string and a non-numeric one is ignored, both giving 0;
        ' a numeric tag is converted to a whole number because slideMinutes is an Integer.
        If slide.Tags(StringLookup.StringLookup.GetString(37878)) = vbNullString Then
            slideMinutes = 0
        ElseIf IsNumeric(slide.Tags(StringLookup.StringLookup.GetString(37878))) Then
            slideMinutes = slide.Tags(StringLookup.StringLookup.GetString(37878))
        Else
            slideMinutes = 0
        End If
        totalMinutes = totalMinutes + slideMinutes
        ' Notes count as present only when the placeholder has text longer than three characters;
        ' shorter text is reported like an empty notes area.
        If (slide.NotesPage.Shapes.Placeholders(2).TextFrame.HasText And (Len(slide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text) > 3)) Then
            Dim notesRange As PowerPoint.TextRange
            notesRange = slide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange
            For paragraphNo = 1 To notesRange.Paragraphs(-1, -1).Count
                paragraphText = notesRange.Paragraphs(paragraphNo, -1).Text

                ' Each paragraph is tested against the prefixes in this order and counted under
                ' the first one it starts with; other paragraphs are not counted.
                If paragraphText.StartsWith(StringLookup.StringLookup.GetString(29962)) Then
                    presenterInstructions += 1
                ElseIf paragraphText.StartsWith(StringLookup.StringLookup.GetString(29996)) Then
                    presenterComments += 1
                ElseIf paragraphText.StartsWith(StringLookup.StringLookup.GetString(30042)) Then
                    participantInstructions += 1
                ElseIf paragraphText.StartsWith(StringLookup.StringLookup.GetString(30080)) Then
                    participantComments += 1
                ElseIf paragraphText.StartsWith(StringLookup.StringLookup.GetString(30130)) Then
                    producerInstructions += 1
                ElseIf paragraphText.StartsWith(StringLookup.StringLookup.GetString(30162)) Then
                    producerComments += 1
                ElseIf paragraphText.StartsWith(Resources.ResourceStrings.Notes_Time) Then
                    ' The Time paragraph is rebuilt from the tag, e.g. a tag of 5 gives the Time
                    ' label, 5 and the minutes word joined by the separator. The trailing carriage
                    ' return is kept so the paragraph break is not lost and the next paragraph
                    ' does not merge into this one.
                    paragraphText = Resources.ResourceStrings.Notes_Time & StringLookup.StringLookup.GetString(22244) & CStr(slideMinutes) & StringLookup.StringLookup.GetString(22244) & Resources.ResourceStrings.Notes_Minutes & If(paragraphText.EndsWith(vbCr), vbCr, "")
                    notesRange.Paragraphs(paragraphNo, -1).Text = paragraphText
                End If
            Next
            notesRange = Nothing
        Else
            noNotesArea = True
        End If

        'Display Analysis

        On Error GoTo 0
        ' Each slide's section starts with its slide number and then its minutes.
        reportLine = Environment.NewLine & Resources.ResourceStrings.cMsg_Slide & StringLookup.StringLookup.GetString(22244) & CStr(slide.SlideNumber) & Environment.NewLine
        IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, reportLine)


        reportLine = Resources.ResourceStrings.rLbl_Group12 & StringLookup.StringLookup.GetString(37912) & CStr(slideMinutes) & StringLookup.StringLookup.GetString(22244) & Resources.ResourceStrings.Notes_Minutes & Environment.NewLine
        IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, reportLine)

        If noNotesArea Then
            reportLine = Resources.ResourceStrings.Notes_NoNotes & Environment.NewLine
            IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, reportLine)
            ' A slide without notes text is reported but not counted as an error.
            Return True
        Else
            ' Notes with no labelled paragraphs are reported as plain notes and also pass.
            If participantComments + participantInstructions + presenterComments + presenterInstructions + producerComments + producerInstructions = 0 Then
                reportLine = Resources.ResourceStrings.Notes_HasNotes & Environment.NewLine
                IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, reportLine)
                Return True
            End If

            'Presenter
            If (presenterInstructions + presenterComments) > 0 Then
                If presenterInstructions = presenterComments Then
                    reportLine = Resources.ResourceStrings.Notes_Presenter_OK & Environment.NewLine
                Else
                    reportLine = Resources.ResourceStrings.Notes_Presenter_Error & Environment.NewLine
                    somethingMissing = True
                End If
                IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, reportLine)
            End If
            'Participant
            If (participantInstructions + participantComments) > 0 Then
                If participantInstructions = participantComments Then
                    reportLine = Resources.ResourceStrings.Notes_Participant_OK & Environment.NewLine
                Else
                    reportLine = Resources.ResourceStrings.Notes_Participant_Error & Environment.NewLine
                    somethingMissing = True
                End If
                IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, reportLine)
            End If
            'Producer
            If (producerInstructions + producerComments) > 0 Then
                If producerInstructions = producerComments Then
                    reportLine = Resources.ResourceStrings.Notes_Producer_OK
                Else
                    reportLine = Resources.ResourceStrings.Notes_Producer_Error
                    somethingMissing = True
                End If
                IO.File.AppendAllText(Selledor.ThisAddin.UserDeskTop & reportFile, reportLine)
            End If

            If somethingMissing Then
                Return False
            Else
                Return True
            End If

        End If
    End Function

    ''' <summary>
    ''' Shows the message with a warning icon, titled with the product name.
    ''' </summary>
    Private Function ShowWarning(ByRef message As String) As Boolean
        MsgBox(message, vbExclamation, Selledor.ThisAddin.ProductName)
    End Function

    ''' <summary>
    ''' Replaces the notes selection with a label and separator chosen by labelKind; any kind not
    ''' matched inserts a Time line with the slide's tagged minutes instead.
    ''' </summary>
    Public Function InsertNoteLabel(ByRef labelKind As String) As Boolean
        Dim slideMinutes As String

        If pptApp.ActiveWindow.ActivePane.ViewType = PowerPoint.PpViewType.ppViewNotesPage Then
            slideMinutes = presentation.Slides(pptApp.ActiveWindow.Selection.SlideRange.SlideIndex).Tags(StringLookup.StringLookup.GetString(37878))
            ' slideMinutes is a String, so an empty tag becomes "0" for the Time line.
            If slideMinutes = vbNullString Then slideMinutes = 0
            Dim notesRange As PowerPoint.TextRange
            notesRange = pptApp.ActiveWindow.Selection.TextRange
            Select Case labelKind
                Case StringLookup.StringLookup.GetString(37922)
                    notesRange.Text = Resources.ResourceStrings.Notes_Say & StringLookup.StringLookup.GetString(22244)
                Case StringLookup.StringLookup.GetString(37948)
                    notesRange.Text = Resources.ResourceStrings.Notes_Do & StringLookup.StringLookup.GetString(22244)
                Case StringLookup.StringLookup.GetString(37972)
                    notesRange.Text = Resources.ResourceStrings.Notes_Ask & StringLookup.StringLookup.GetString(22244)
                Case StringLookup.StringLookup.GetString(37998)
                    notesRange.Text = Resources.ResourceStrings.Notes_Note & StringLookup.StringLookup.GetString(22244)
                Case StringLookup.StringLookup.GetString(38026)
                    notesRange.Text = Resources.ResourceStrings.Notes_Transition & StringLookup.StringLookup.GetString(22244)
                Case StringLookup.StringLookup.GetString(38066)
                    notesRange.Text = Resources.ResourceStrings.Notes_Breakout & StringLookup.StringLookup.GetString(22244)
                Case StringLookup.StringLookup.GetString(38102)
                    notesRange.Text = Resources.ResourceStrings.Notes_Poll & StringLookup.StringLookup.GetString(22244)
                Case StringLookup.StringLookup.GetString(38130)
                    notesRange.Text = Resources.ResourceStrings.Notes_Files & StringLookup.StringLookup.GetString(22244)
                Case Else
                    notesRange.Text = Resources.ResourceStrings.Notes_Time & StringLookup.StringLookup.GetString(22244) & slideMinutes & StringLookup.StringLookup.GetString(22244) & Resources.ResourceStrings.Notes_Minutes
            End Select
            ' The whole paragraph is unbolded first, then only its first word is bolded so the
            ' label stands out from what follows.
            notesRange.Paragraphs(1, -1).Font.Bold = False
            notesRange.Paragraphs(1, -1).Words(1, -1).Font.Bold = True
            notesRange = Nothing

            Return True
        Else
            Dim message As String = Resources.ResourceStrings.Notes_Error
            ShowWarning(message)
            Return False
        End If
    End Function

    'Set Slide Time as a Tag. Used Tag as InMaster Placeholder will not select as independent shape using context menu to delete or move in Master.
    Public Function SetSlideTimeTag(ByRef minutes As String) As Boolean
        ' With no slide selected, or minutes that are not a number, nothing changes and this
        ' returns False.
        On Error Resume Next
        currentSlide = presentation.Slides(pptApp.ActiveWindow.Selection.SlideRange.SlideIndex)
        ' An empty string passes this check and is then handled as zero.
        If Err.Number <> 0 OrElse (minutes <> "" AndAlso Not IsNumeric(minutes)) Then Return False
        ' A value of zero, or an empty one, deletes the tag instead of storing 0. Any other value
        ' is stored as given.
        If CDbl(minutes) = 0 Then
            If currentSlide.Tags(StringLookup.StringLookup.GetString(37878)) <> "" Then currentSlide.Tags.Delete(StringLookup.StringLookup.GetString(37878))
        Else 'Edit/Add
            ' Adding a tag whose name already exists replaces its value, so this serves for both
            ' first setting and later edits.
            currentSlide.Tags.Add(StringLookup.StringLookup.GetString(37878), minutes)
        End If

        Return True

    End Function
End Module
End Namespace
