' Adds presenter-script support to PowerPoint's notes pane and checks the result. MarkNotes and
' AddNoteLabel insert marker text and labels at the notes selection, and TagSlideTime stores a
' slide's minutes in its Pririno_SlideTime tag. ValidateScriptDocument runs CheckNotes on one
' slide or on all of them. CheckNotes reads that same tag, adds it to a running total, rewrites
' time lines to match it, checks that opening and closing marker lines come in equal numbers, and
' appends its findings to a text report on the desktop.
Imports System.IO
Imports Microsoft.Office.Interop

''' <summary>
''' pApp is set once, when the module is first used. ppt is read at each use, so every function here
''' acts on the presentation that is active when it runs.
''' </summary>
Module Notes
    ''' <summary>
    ''' Shared by ValidateScriptDocument and TagSlideTime, and overwritten by each. CheckNotes has a
    ''' parameter of the same name, which hides this field inside it.
    ''' </summary>
    Dim sld As PowerPoint.Slide
    Dim pApp As PowerPoint.Application = Globals.ThisAddin.Application

    Private ReadOnly Property ppt As PowerPoint.Presentation
        Get
            Return pApp.ActivePresentation
        End Get
    End Property

    ''' <summary>
    ''' Works only in Notes Page view; elsewhere it shows an error and returns False. Any selected
    ''' text is copied to the clipboard, then the selection is replaced by the marker text for
    ''' atMarker: "Pririno_ZPI" for presenter, "Pririno_ZPP" for participant, anything else for
    ''' producer. The copied text is then pasted into paragraph 2 of what was inserted, and the
    ''' clipboard keeps it afterwards.
    ''' </summary>
    Public Function MarkNotes(ByRef atMarker As String) As Boolean
        Dim hasSelection As Boolean = False
        If Not pApp.ActiveWindow.ActivePane.ViewType = PowerPoint.PpViewType.ppViewNotesPage Then
            Call ValidationError(Resources.ResourceStrings.Notes_Error)
            Return False
        End If

        If pApp.ActiveWindow.Selection.TextRange2.Length = 0 Then
            hasSelection = False
        Else
            hasSelection = True
            ' The copy must happen before the next step overwrites the selection, or the selected
            ' text would be lost.
            pApp.ActiveWindow.Selection.Copy()
        End If

        With pApp.ActiveWindow.Selection.TextRange
            If atMarker = "Pririno_ZPI" Then
                .Text = Resources.ResourceStrings.Notes_Presenter & ControlChars.Cr
            ElseIf atMarker = "Pririno_ZPP" Then
                .Text = Resources.ResourceStrings.Notes_Participant & ControlChars.Cr
            Else
                .Text = Resources.ResourceStrings.Notes_Producer & ControlChars.Cr
            End If

            ' Paragraphs 1 and 3 of the inserted text get bold blue marker styling, and paragraphs
            ' 2 and 4 plain black. Paragraph 2 is left selected so the paste below lands there.
            .Paragraphs(1, -1).Font.Color.RGB = RGB(0, 0, 255)
            .Paragraphs(1, -1).Font.Bold = True
            .Paragraphs(3, -1).Font.Color.RGB = RGB(0, 0, 255)
            .Paragraphs(3, -1).Font.Bold = True
            .Paragraphs(4, -1).Font.Color.RGB = RGB(0, 0, 0)
            .Paragraphs(4, -1).Font.Bold = False
            .Paragraphs(2, -1).Font.Color.RGB = RGB(0, 0, 0)
            .Paragraphs(2, -1).Font.Bold = False
            .Paragraphs(2, -1).Select()
        End With
        If hasSelection Then pApp.ActiveWindow.Selection.TextRange2.Paste()

        Return True

    End Function

    ''' <summary>
    ''' Asks whether to check only the current slide (Yes) or every slide (No); Cancel returns True
    ''' without writing a report. CheckNotes appends to the report slide by slide and adds each
    ''' slide's minutes to Mincount through its ByRef argument. A total-time line is then appended,
    ''' and a message says whether any slide had unmatched markers.
    ''' </summary>
    Public Function ValidateScriptDocument() As Boolean
        Dim Msg As String
        Dim i As Integer
        Dim Mincount As Decimal
        Dim Hrcount As Decimal
        Dim hasError As Boolean

        Dim MsgBoxValue As Integer = MsgBox(Resources.ResourceStrings.Notes_Validate_Msg, MsgBoxStyle.YesNoCancel, ThisAddin.ProductName)
        Dim fName As String = Resources.ResourceStrings.Notes_Validation & "_" & Path.GetFileNameWithoutExtension(ppt.Name) & ".txt"
        ' This runs before the answer is checked, so choosing Cancel also removes the old report.
        If File.Exists(ThisAddin.UserDeskTop & fName) Then
            File.Delete(ThisAddin.UserDeskTop & fName)
        End If

        Select Case MsgBoxValue
            Case MsgBoxResult.Yes
                sld = ppt.Slides(pApp.ActiveWindow.Selection.SlideRange.SlideIndex)

                If CheckNotes(sld, fName, Mincount) = False Then
                    hasError = True
                End If

            Case MsgBoxResult.No
                For i = 1 To ppt.Slides.Count
                    sld = ppt.Slides(i)
                    If CheckNotes(sld, fName, Mincount) = False Then
                        hasError = True
                    End If
                Next i
            Case Else
                Return True

        End Select

        Msg = Nothing
        ' Splits the total into whole hours and leftover minutes. For example, 135 minutes gives
        ' Hrcount = Truncate(2.25) = 2 and Mincount = 135 - 120 = 15. Below 60, Hrcount keeps its
        ' default of 0.
        If Mincount >= 60 Then
            Hrcount = Decimal.Truncate(Mincount / 60)
            Mincount = Mincount - (Hrcount * 60)
        End If
        Msg = Environment.NewLine & Resources.ResourceStrings.Notes_TotalTime & " " & Hrcount & " " & Resources.ResourceStrings.Notes_Hours & " " & Mincount & " " & Resources.ResourceStrings.Notes_Minutes & Environment.NewLine
        System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)

        If hasError = False Then
            MsgBox(Resources.ResourceStrings.Notes_NoErrors & ControlChars.Cr & ControlChars.Cr & Resources.ResourceStrings.Notes_Validate_Report, MsgBoxStyle.Information, ThisAddin.ProductName)
        Else
            MsgBox(Resources.ResourceStrings.Notes_ErrorsExist & ControlChars.Cr & ControlChars.Cr & Resources.ResourceStrings.Notes_Validate_Report, MsgBoxStyle.Exclamation, ThisAddin.ProductName)
        End If

        Return True
    End Function


    ''' <summary>
    ''' Reports on one slide. It returns False only when some kind of marker has unequal opening and
    ''' closing counts; slides with no notes or no markers return True. TotalTime is ByRef, so the
    ''' caller's running total grows by this slide's minutes even when the slide has no notes.
    ''' </summary>
    Private Function CheckNotes(ByRef sld As PowerPoint.Slide, ByRef fName As String, ByRef TotalTime As Decimal) As Boolean
        Dim Msg As String = Nothing
        Dim TextLine As String
        Dim i As Integer
        Dim iPO As Integer
        Dim ePO As Integer
        Dim iPart As Integer
        Dim ePart As Integer
        Dim iProd As Integer
        Dim eProd As Integer
        Dim Timevalue As Integer
        Dim bNoNotes As Boolean
        Dim hasError As Boolean

        ' A missing or non-numeric tag counts as 0 minutes. A tag of 15 adds 15 to TotalTime and
        ' is also the value written into any time line below.
        If sld.Tags("Pririno_SlideTime") = Nothing Then
            Timevalue = 0
        ElseIf IsNumeric(sld.Tags("Pririno_SlideTime")) Then
            Timevalue = sld.Tags("Pririno_SlideTime")
        Else
            Timevalue = 0
        End If
        TotalTime = TotalTime + Timevalue

        ' Notes of three characters or fewer are reported as having no notes.
        If sld.NotesPage.Shapes.Placeholders(2).TextFrame.HasText And Len(sld.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text) > 3 Then
            With sld.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange

                ' Each paragraph is matched only by how it starts, and the tests run in order, so
                ' one line counts toward at most one marker kind.
                For i = 1 To .Paragraphs(-1, -1).Count
                    TextLine = .Paragraphs(i, -1).Text
                    If TextLine.StartsWith("<presenter only") Then
                        iPO = iPO + 1
                    ElseIf TextLine.StartsWith("</end presenter only>") Then
                        ePO = ePO + 1
                    ElseIf TextLine.StartsWith("<participant only") Then
                        iPart = iPart + 1
                    ElseIf TextLine.StartsWith("</end participant only>") Then
                        ePart = ePart + 1
                    ElseIf TextLine.StartsWith("<producer only") Then
                        iProd = iProd + 1
                    ElseIf TextLine.StartsWith("</end producer only>") Then
                        eProd = eProd + 1
                    ElseIf TextLine.StartsWith(Resources.ResourceStrings.Notes_Time) Then
                        ' Rewrites the time line to the slide's tagged minutes. A paragraph's text
                        ' includes its closing carriage return, so that return is put back;
                        ' dropping it would join this paragraph to the next.
                        TextLine = Resources.ResourceStrings.Notes_Time & " " & Timevalue & " " & Resources.ResourceStrings.Notes_Minutes & If(TextLine.EndsWith(vbCr), vbCr, "")
                        .Paragraphs(i, -1).Text = TextLine
                    End If
                Next
            End With
        Else
            bNoNotes = True
        End If

        On Error GoTo 0
        ' The slide header and the minutes are written before the marker checks, so every checked
        ' slide appears in the report.
        Msg = Environment.NewLine & Resources.ResourceStrings.cMsg_Slide & " " & sld.SlideNumber & Environment.NewLine
        System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)

        Msg = Resources.ResourceStrings.rLbl_Group12 & " = " & Timevalue & " " & Resources.ResourceStrings.Notes_Minutes & Environment.NewLine
        System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)

        If bNoNotes Then
            Msg = Resources.ResourceStrings.Notes_NoNotes & Environment.NewLine
            System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)
            Return True
        End If

        If iPO + iPart + iProd + ePO + eProd + ePart = 0 Then
            Msg = Resources.ResourceStrings.Notes_HasNotes & Environment.NewLine
            System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)
            Return True
        End If

        ' Only the counts are compared, so a kind passes when its opening and closing lines are
        ' equal in number. A kind with no lines of either sort is left out of the report.
        If iPO + ePO > 0 Then
            If iPO = ePO Then
                Msg = Resources.ResourceStrings.Notes_Presenter_OK & Environment.NewLine
            Else
                Msg = Resources.ResourceStrings.Notes_Presenter_Error & Environment.NewLine
                hasError = True
            End If
            System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)
        End If

        If ePart + iPart > 0 Then
            If iPart = ePart Then
                Msg = Resources.ResourceStrings.Notes_Participant_OK & Environment.NewLine
            Else
                Msg = Resources.ResourceStrings.Notes_Participant_Error & Environment.NewLine
                hasError = True
            End If
            System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)
        End If

        If eProd + iProd > 0 Then
            If iProd = eProd Then
                Msg = Resources.ResourceStrings.Notes_Producer_OK
            Else
                Msg = Resources.ResourceStrings.Notes_Producer_Error
                hasError = True
            End If
            System.IO.File.AppendAllText(ThisAddin.UserDeskTop & fName, Msg)
        End If

        If hasError Then
            Return False
        Else
            Return True
        End If


    End Function

    ''' <summary>
    ''' Shows msg as a warning. It never assigns a result, so the Boolean it returns is always
    ''' False.
    ''' </summary>
    Private Function ValidationError(ByRef msg As String) As Boolean
        MsgBox(msg, MsgBoxStyle.Exclamation, ThisAddin.ProductName)

    End Function

    ''' <summary>
    ''' Works only in Notes Page view; otherwise it reports an error and returns False. The notes
    ''' selection is replaced by the label for vcLabel plus a space. Any unlisted value inserts a
    ''' time line with the slide's tagged minutes. The paragraph is then made plain and its first
    ''' word bold.
    ''' </summary>
    Public Function AddNoteLabel(ByRef vcLabel As String) As Boolean
        Dim stime As String = Nothing
        If Not pApp.ActiveWindow.ActivePane.ViewType = PowerPoint.PpViewType.ppViewNotesPage Then
            Call ValidationError(Resources.ResourceStrings.Notes_Error)
            Return False
        End If
        stime = ppt.Slides(pApp.ActiveWindow.Selection.SlideRange.SlideIndex).Tags("Pririno_SlideTime")
        ' An absent tag reads back as an empty string, which equals Nothing in a VB string
        ' comparison, so it becomes 0.
        If stime = Nothing Then
            stime = 0
        End If

        With pApp.ActiveWindow.Selection.TextRange
            Select Case vcLabel
                Case "Pririno_vcSay"
                    .Text = Resources.ResourceStrings.Notes_Say & " "
                Case "Pririno_vcDo"
                    .Text = Resources.ResourceStrings.Notes_Do & " "
                Case "Pririno_vcAsk"
                    .Text = Resources.ResourceStrings.Notes_Ask & " "
                Case "Pririno_vcNote"
                    .Text = Resources.ResourceStrings.Notes_Note & " "
                Case "Pririno_vcTransition"
                    .Text = Resources.ResourceStrings.Notes_Transition & " "
                Case "Pririno_vcBreakout"
                    .Text = Resources.ResourceStrings.Notes_Breakout & " "
                Case "Pririno_vcPoll"
                    .Text = Resources.ResourceStrings.Notes_Poll & " "
                Case "Pririno_vcFiles"
                    .Text = Resources.ResourceStrings.Notes_Files & " "
                Case Else
                    .Text = Resources.ResourceStrings.Notes_Time & " " & stime & " " & Resources.ResourceStrings.Notes_Minutes
            End Select

            .Paragraphs(1, -1).Font.Bold = False
            .Paragraphs(1, -1).Words(1, -1).Font.Bold = True

        End With

        Return True
    End Function

    ''' <summary>
    ''' A value of zero or an empty one deletes the tag, which later reads as 0 minutes. With no
    ''' slide selected, or a value that is not a number, nothing changes and it returns False.
    ''' </summary>
    Public Function TagSlideTime(ByRef Timevalue As String) As Boolean
        On Error Resume Next
        ' With no slide selected this line fails; under On Error Resume Next the failure shows
        ' only in Err.Number, which the next line tests.
        sld = ppt.Slides(pApp.ActiveWindow.Selection.SlideRange.SlideIndex)
        If Err.Number <> 0 OrElse (Timevalue <> "" AndAlso Not IsNumeric(Timevalue)) Then Return False
        If CDbl(Timevalue) = 0 Then
            If sld.Tags("Pririno_SlideTime") <> "" Then
                sld.Tags.Delete("Pririno_SlideTime")
            End If
        Else
            sld.Tags.Add("Pririno_SlideTime", Timevalue)
        End If

        Return True
    End Function


End Module
