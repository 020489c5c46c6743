' Helpers that turn PowerPoint slides and notes into Word documents and tidy those documents up,
' sharing Word and PowerPoint state through module-level fields. Some routines store data in slide
' tags: a numbering tag computed per slide from its layout and topic tags, and a list of document
' paths on the first slide. Others work on the Word side, copying page borders between documents,
' moving tagged notes text into an output range, adding or removing evaluation watermarks, and
' unhiding icon graphics whose paragraph style is in a fixed list. Several routines work through
' the module's wApp rather than a parameter, so it must be assigned before they run.
Imports Word = Microsoft.Office.Interop.Word
Imports PPT = Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Windows.Forms
Imports System.IO

Partial Module wrdDocs

    ''' <summary>
    ''' Word application used by CleanUp, AddPageBorder, ShowIcons, FindandHide and FindandShow.
    ''' They read this field rather than a parameter, so it must be set before any of them is
    ''' called.
    ''' </summary>
    Private wApp As Word.Application
    ''' <summary>
    ''' Source notes document; PasteNotesSpecial resets its search range to this document's full
    ''' range after each tagged block, so the range passed to it must come from this document.
    ''' </summary>
    Private notesDoc As Word.Document
    ''' <summary>
    ''' Taken from the add-in's PowerPoint application when the module is first initialised;
    ''' UpdateLinkedFileTags reads the active presentation through it.
    ''' </summary>
    Private pApp As PPT.Application = Globals.ThisAddin.Application
    Private uSlides As String = Nothing
    ''' <summary>
    ''' Path of the current Word document; UpdateLinkedFileTags records it on the first slide and
    ''' does nothing while it is empty.
    ''' </summary>
    Private strCurDoc As String = Nothing
    Private wrkDir As String = Nothing
    Private bFrame, done, sPeakNotes As Boolean
    Private LGPStyle As Boolean = False
    Private TwoPerPage As Boolean
    Private Landscape As Boolean
    Private pTitle As String
    Private wrdDoc As String
    Private CurrentFile As String
    Private TemplateDoc As String
    Private hForm, sForm, LogoFile, CurTopic, CurSubTopic, FormType As String
    Private slideUstring, notesUstring As String
    Private i, SlideCount, NetSlideCt, SlideSize As Integer
    Private myDoc, myPPT As Object
    Private slotsPerPage, iSlideCt, scaleSize, slideTitle As String
    Private strCopyrightInfo, strRevDate As String
    Private BmkNbr As Integer
    Public Const LGPassword As String = "CT2969"
    Private partName As String = Nothing
    Private sWrd As String = "wCz45!7"
    Private iWorkPrevious As String = Nothing
    Public ProgramPath As String
    Public LibraryPath As String
    Public TemplatePath As String
    Public strProgName As String
    Public IncludeDate As Integer
    Public slidetransfer As Boolean
    Public strFileName As String
    Public strPathName As String
    Public strMasterDoc As String
    Public ShortCutRemove As Boolean
    Public SNonly As Boolean
    Public PNonly As Boolean
    Public SNboth As Boolean
    Public SelledorStyle As Boolean
    Public RegSetting As Object
    Public SameSubTopic As Boolean
    Public SameTopic As Boolean
    Public uNotes As Boolean
    Public wObj As Object
    Private Topic, Subtopic As String
    Private gPGBmkNbr, gPGLayout, PriorLayout As String
    Public pptFile As String
    Private sDoc As Word.Document
    Private sRng As Word.Range
    Public PresentationName As String
    Public PresentationSubtitle As String
    Public CoverPage As Boolean
    Public docLayout As String
    Public docBlock As String
    Public DefaultLayout As String
    Public HideSlide As Boolean
    Public HideNotes As Boolean
    Public HideCapture As Boolean
    Public PresenterTime As Boolean
    Public PresenterOnlyNotes As Boolean
    Public ParticipantOnlyNotes As Boolean
    Public ProducerOnlyNotes As Boolean
    Public SlidesOnly As Boolean
    Public SlidesNotes As Boolean
    Public SlidesCapture As Boolean
    Public SlidesNotesCapture As Boolean
    Public SlidesOnlyVar As String
    Public SlidesNotesVar As String
    Public SlidesCaptureVar As String
    Public SlidesNotesCaptureVar As String
    Public extFormat As Integer = 0
    Public strFormat As String = Nothing
    Public extFormatName As String = Nothing
    ''' <summary>
    ''' Bounds are zero-based and inclusive, so this array holds 16 names, indexes 0 through 15.
    ''' </summary>
    Public StyleNameArray(15) As String
    Public uError As Boolean = False
    Public DemoMode As Boolean = False

    Private Function ConvertDoc(ByRef doc As Word.Document) As Boolean

        ' Any error from Convert is swallowed here, so callers get no sign of a failed conversion.
        On Error Resume Next
        doc.Convert()

    End Function

    ''' <summary>
    ''' Writes a gPGBmkNbr tag on each slide not tagged Skip = "Y", numbering slides in runs of the
    ''' length coded in their gPGLayout tag. The counter restarts at 1 when the layout tag differs
    ''' from the previous counted slide, when the slide has a Topic or Sub Topic tag, or after the
    ''' count passes the layout length. Example: three slides in a row whose layout tag has "2" as
    ''' its fourth character, with no topic tags, get 1, 2, 1.
    ''' </summary>
    Private Sub SetBookmarkValues(ByRef pres As PPT.Presentation)
        ' Errors are skipped, so a layout tag too short or not numeric at the fourth character
        ' leaves that slide's values as they were instead of stopping the loop.
        On Error Resume Next

        Dim jBmk As Integer
        Dim iStr As String = Nothing
        Dim jLayout As Integer
        Dim i As Integer
        Dim pStr As String = Nothing

        With pres
            For i = 1 To .Slides.Count
                iStr = .Slides(i).Tags("gPGLayout")
                If .Slides(i).Tags("Skip") <> "Y" Then

                    ' Compares the full tag text, not the trimmed digit, against the last counted
                    ' slide; skipped slides never update pStr, so they do not break a run.
                    If iStr <> pStr Then
                        jBmk = 0
                    End If
                    ' Drops the first three characters so the next Left takes the fourth character
                    ' as the run length.
                    iStr = Right(iStr, Len(iStr) - 3)
                    jLayout = CInt(Left(iStr, 1))
                    If jBmk = 0 Then
                        jBmk = 1
                    End If
                    If .Slides(i).Tags("Topic") <> "" Then
                        jBmk = 1
                    End If
                    If .Slides(i).Tags("Sub Topic") <> "" Then
                        jBmk = 1
                    End If
                    .Slides(i).Tags.Add("gPGBmkNbr", CStr(jBmk))

                    ' Advances for the next slide; once it passes the run length it goes to 0, and
                    ' the check below turns that into 1, starting a new run.
                    jBmk = jBmk + 1
                    If jBmk > jLayout Then
                        jBmk = 0
                    End If

                    pStr = .Slides(i).Tags("gPGLayout")

                End If
            Next i 'put in the bookmark values here for each valid slide
        End With
    End Sub

#Region "Cleanup"

    ''' <summary>
    ''' Both arguments are ByRef, so setting them to Nothing also clears the caller's variables.
    ''' </summary>
    Sub CleanUp(ByRef mDoc As Word.Document, ByRef mRng As Word.Range)

        ' The full path is read before Close, because the document object cannot be queried once
        ' it is closed, and the path is needed to delete the file afterwards.
        Dim sName As String = mDoc.FullName

        ' Close the new master document without saving.
        mDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)

        ' Release any object references so room is freed in memory.
        mDoc = Nothing
        mRng = Nothing

        'Remove the Script file
        File.Delete(sName)

        ' Turns screen updating back on through the module's wApp, not through the closed
        ' document.
        ScreenOn(wApp)

    End Sub

    ''' <summary>
    ''' Copies each page border side from section 1 of iDoc onto section secNbr of mDoc, but only
    ''' sides whose style there is not None, so sides already set on mDoc are kept otherwise. It
    ''' then fixes the spacing and page rules, and updates Word's default border options to match
    ''' the source bottom border.
    ''' </summary>
    Private Sub AddPageBorder(ByVal iDoc As Word.Document, ByVal mDoc As Word.Document, ByVal secNbr As Integer)

        Try

            With mDoc.Sections(secNbr)

                With .Borders(Word.WdBorderType.wdBorderLeft)
                    If iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                        .LineStyle = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle
                        .LineWidth = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).LineWidth
                        .Color = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).Color
                    End If
                End With

                With .Borders(Word.WdBorderType.wdBorderRight)
                    If iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderRight).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                        .LineStyle = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderRight).LineStyle
                        .LineWidth = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderRight).LineWidth
                        .Color = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderRight).Color
                    End If
                End With

                With .Borders(Word.WdBorderType.wdBorderTop)
                    If iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderTop).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                        .LineStyle = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderTop).LineStyle
                        .LineWidth = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderTop).LineWidth
                        .Color = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderTop).Color
                    End If
                End With

                With .Borders(Word.WdBorderType.wdBorderBottom)
                    If iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                        .LineStyle = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle
                        .LineWidth = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineWidth
                        .Color = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).Color
                    End If
                End With

                'apply border options
                With .Borders
                    .DistanceFrom = Word.WdBorderDistanceFrom.wdBorderDistanceFromPageEdge
                    .AlwaysInFront = True
                    .SurroundHeader = True
                    .SurroundFooter = True
                    .JoinBorders = False
                    ' Distances are in points and measured from the page edge, set on the line
                    ' above, so each border sits 24 points (a third of an inch) inside the paper.
                    .DistanceFromTop = 24
                    .DistanceFromLeft = 24
                    .DistanceFromBottom = 24
                    .DistanceFromRight = 24
                    .Shadow = False
                    .EnableFirstPageInSection = True
                    ' In section 1 only the first page gets the border; in every later section all
                    ' pages get it.
                    If secNbr = 1 Then
                        .EnableOtherPagesInSection = False
                    Else
                        .EnableOtherPagesInSection = True
                    End If
                End With

                ' Changes application-wide options on wApp, not just this document, so later
                ' borders drawn in Word start from the copied bottom-border style.
                With wApp.Options
                    If iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle <> Word.WdLineStyle.wdLineStyleNone Then
                        .DefaultBorderLineStyle = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle
                        .DefaultBorderLineWidth = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineWidth
                        .DefaultBorderColor = iDoc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).Color
                    End If
                End With

            End With 'mDoc.Sections(1)
        Catch ex As Exception
            ' Failures are reported with the AP0001 code and the routine returns, leaving any
            ' border sides already applied in place.
            MsgBox("AP0001:" & vbCr & ex.Message, MsgBoxStyle.Exclamation, ThisAddin.ProductName)
            Err.Clear()

        End Try

    End Sub

#End Region

#Region "Paste Notes"

    ''' <summary>
    ''' Moves every block of notes text in nRng marked by NotesTagStart and NotesTagEnd into rng,
    ''' keeping formatting. Each block is cut from the source so the next search finds the next tag,
    ''' and rng is collapsed to its end after each paste so blocks follow one another. A start tag
    ''' with no matching end tag takes everything to the end of the story. It returns True in every
    ''' case, since errors are skipped.
    ''' </summary>
    Private Function PasteNotesSpecial(ByRef rng As Word.Range, ByVal sld As PPT.Slide, ByVal nRng As Word.Range,
                                        ByVal NotesTagStart As String, ByVal NotesTagEnd As String) As Boolean

        On Error Resume Next

        Dim curNotesStart, curNotesEnd As Long
        Dim done As Boolean

        ' Starts the search at the beginning of the given range instead of searching only inside
        ' its current span.
        nRng.Collapse(Word.WdCollapseDirection.wdCollapseStart)
        done = False

        While done = False

            With nRng.Find
                .ClearFormatting()
                .Forward = True
                .Text = NotesTagStart
                .Wrap = Word.WdFindWrap.wdFindStop
                .Execute()
            End With

            ' After a successful Find, nRng covers the matched tag itself, so the Delete below
            ' removes only the tag and leaves nRng collapsed where the notes begin.
            If nRng.Find.Found Then

                'delete the notes tag
                nRng.Delete()

                'get the starting point of the notes
                curNotesStart = nRng.Start

                ' Now search for the notes end tag.
                With nRng.Find
                    .ClearFormatting()
                    .Forward = True
                    .Text = NotesTagEnd
                    .Wrap = Word.WdFindWrap.wdFindStop
                    .Execute()
                End With

                If nRng.Find.Found Then

                    'get the ending point of the notes
                    curNotesEnd = nRng.Start
                    'delete the notes end tag
                    nRng.Delete()

                    'define new notes range
                    nRng.SetRange(CInt(curNotesStart), CInt(curNotesEnd))

                    'put the range into a variable we can save to our new document
                    rng.FormattedText = nRng.FormattedText
                    rng.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                    'delete the text from the document
                    nRng.Delete()

                Else 'Notes End tag not found

                    'define new notes range
                    nRng.SetRange(CInt(curNotesStart), CInt(curNotesStart))
                    ' Extends the range to the end of the whole story, so all remaining text is
                    ' treated as this block's notes.
                    nRng.MoveEnd(Word.WdUnits.wdStory, 1)

                    'put the range into a variable we can save to our new document
                    rng.FormattedText = nRng.FormattedText
                    rng.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

                    'delete the text from the document
                    nRng.Delete()

                End If 'Notes End tag found

                'redefine the range the whole document again
                'now that we deleted our search text
                nRng = notesDoc.Range

            Else 'Start Notes tag not found
                ' Ends the loop only when no start tag remains; every pass deletes the tag it
                ' found, so each tag is handled once.
                done = True
            End If

        End While 'not done

        Return True

    End Function

#End Region

#Region "Update File Tags"

    ''' <summary>
    ''' Keeps a list of Word document paths on the first slide of the active presentation: pNbr
    ''' holds the count and pAth1, pAth2 and so on hold the paths. If strCurDoc is already in the
    ''' list nothing changes; otherwise it is appended and the presentation is saved. Example: with
    ''' pNbr "2" and a new path, the path is written to pAth3 and pNbr becomes "3".
    ''' </summary>
    Private Sub UpdateLinkedFileTags()

        Dim pathTag As String
        Dim iNbr As Integer = 0
        Dim iFile As Integer = 1
        Dim iStr, docPath, storedPath As String
        Dim pptDoc As PPT.Presentation = pApp.ActivePresentation

        On Error Resume Next

        docPath = strCurDoc
        If docPath = "" Then
            Exit Sub 'shouldn't happen
        End If

        iStr = pptDoc.Slides(1).Tags("pNbr")
        ' A missing count is treated as zero, so the path is stored as pAth1.
        If iStr = "" Then
            'this should alert the user that there is a problem
            iStr = "0"
        End If
        iNbr = CInt(iStr)

        If iNbr > 0 Then
            Do
                iStr = CStr(iFile)
                pathTag = "pAth" + iStr
                storedPath = pptDoc.Slides(1).Tags(pathTag)
                ' Matching is exact string equality, so the same file written with a different
                ' path string is added again.
                If storedPath = docPath Then Exit Sub
                iFile = iFile + 1
            Loop Until iFile > iNbr
        End If
        iNbr = iNbr + 1
        iStr = CStr(iNbr)
        pptDoc.Slides(1).Tags.Add("pNbr", iStr)
        pathTag = "pAth" + iStr
        pptDoc.Slides(1).Tags.Add(pathTag, docPath)
        ' Saves the presentation right away, so the new tags persist without the user saving.
        pptDoc.Save()

    End Sub

#End Region

#Region "Browse Widget"

    ''' <summary>
    ''' Holds the target captured by SaveBrowser until RestoreBrowser puts it back; the two calls
    ''' are meant to be used as a pair around work that changes the browse target.
    ''' </summary>
    Public curBrowseTarget As Long

    Public Sub GoHome(ByRef wApp As Word.Application)

        With wApp.ActiveDocument
            ' Moves the selection to the start of the main story; the surrounding With block adds
            ' nothing to this call.
            wApp.Selection.HomeKey(Word.WdUnits.wdStory)
        End With

    End Sub

    Public Sub SaveBrowser(ByRef wApp As Word.Application)

        curBrowseTarget = wApp.Browser.Target

    End Sub

    Public Sub RestoreBrowser(ByRef wApp As Word.Application)

        wApp.Browser.Target = CType(curBrowseTarget, Word.WdBrowseTarget)

    End Sub

#End Region

#Region "Screen On and Off"

    Public Sub ScreenOff(ByRef wApp As Word.Application)

        wApp.ScreenUpdating = False

    End Sub

    Public Sub ScreenOn(ByRef wApp As Word.Application)

        wApp.ScreenUpdating = True

    End Sub

#End Region

#Region "Get Word"

    ''' <summary>
    ''' Looks for a running instance registered under progID in the running object table. On success
    ''' it stores the instance in wObj and returns True; if none is running, GetActiveObject throws
    ''' and the function returns False with wObj unchanged.
    ''' </summary>
    Public Function GetObj(ByVal progID As String) As Boolean

        Dim oApp As Object = Nothing

        GetObj = False

        Try

            'Check to see if a copy of the app is active
            oApp = Runtime.InteropServices.Marshal.GetActiveObject(progID)

        Catch ex As Exception

            GetObj = False  'object not in running memory
            Exit Function

        End Try

        'if in ROT - running object table set it to current running program in memory
        If Not oApp Is Nothing Then
            wObj = oApp
            GetObj = True
        End If

    End Function

#End Region

    ''' <summary>
    ''' Returns True only when the file exists. A null or badly formed path makes File.Exists return
    ''' False rather than throw, so the Catch is a fallback.
    ''' </summary>
    Public Function LogoOK(ByRef fileName As String) As Boolean

        LogoOK = False

        Try
            If File.Exists(fileName) Then
                LogoOK = True
            End If

        Catch ex As Exception

            LogoOK = False

        End Try

    End Function

#Region "Watermarks"

    ''' <summary>
    ''' Adds a grey, half-transparent "Evaluation Only" text effect, rotated 315 degrees, to every
    ''' header of every section, including first-page and even-page headers. The exact text is what
    ''' RemoveWatermarks matches on, so the two must stay the same.
    ''' </summary>
    Public Sub SetWatermarks(ByRef wApp As Word.Application, ByRef doc As Word.Document)

        ' Errors are skipped, so a header where a shape cannot be added or set is passed over and
        ' the other headers are still processed.
        On Error Resume Next

        With doc

            For Each s As Word.Section In .Sections
                For Each HeaderFoot As Word.HeaderFooter In s.Headers

                    'add the watermarks and set their position
                    With HeaderFoot.Shapes.AddTextEffect _
                            (PresetTextEffect:=Microsoft.Office.Core.MsoPresetTextEffect.msoTextEffect2, Text:="Evaluation Only", _
                            FontName:="Tahoma", FontSize:=10, FontBold:=MsoTriState.msoFalse, FontItalic:=MsoTriState.msoFalse, _
                            Left:=0, Top:=0)

                        .Line.Visible = MsoTriState.msoFalse
                        With .TextEffect
                            .NormalizedHeight = MsoTriState.msoFalse
                            .FontItalic = MsoTriState.msoFalse
                            .FontBold = MsoTriState.msoTrue
                        End With
                        .Fill.Visible = MsoTriState.msoTrue
                        .Fill.Solid()
                        .Fill.ForeColor.RGB = RGB(192, 192, 192)
                        .Fill.Transparency = 0.5
                        .Rotation = 315
                        .LockAspectRatio = MsoTriState.msoTrue
                        ' Height and width are given in inches and converted to points; aspect
                        ' ratio is locked first, so Word may scale one side to keep the shape's
                        ' proportions.
                        .Height = wApp.InchesToPoints(1.96)
                        .Width = wApp.InchesToPoints(7.2)
                        .WrapFormat.AllowOverlap = True
                        .WrapFormat.Side = Word.WdWrapSideType.wdWrapBoth
                        .WrapFormat.Type = Word.WdWrapType.wdWrapNone
                        .RelativeHorizontalPosition = Microsoft.Office.Interop.Word.WdRelativeHorizontalPosition.wdRelativeHorizontalPositionMargin
                        .RelativeVerticalPosition = Microsoft.Office.Interop.Word.WdRelativeVerticalPosition.wdRelativeVerticalPositionMargin
                        .Left = -999995
                        .Top = -999995

                    End With

                Next 'HeaderFoot
            Next 's

        End With 'doc

    End Sub

    ''' <summary>
    ''' Deletes header shapes whose text effect reads exactly "Evaluation Only", the text written by
    ''' SetWatermarks.
    ''' </summary>
    Public Sub RemoveWatermarks(ByRef wApp As Word.Application, ByRef doc As Word.Document)

        On Error Resume Next

        With doc

            For Each s As Word.Section In .Sections
                For Each HeaderFoot As Word.HeaderFooter In s.Headers
                    For Each objShape As Word.Shape In HeaderFoot.Shapes
                        If objShape.TextEffect.Text = "Evaluation Only" Then
                            objShape.Delete()
                        End If
                    Next
                Next
            Next s

        End With 'doc

    End Sub

#End Region

    ''' <summary>
    ''' Walks the active document in wApp from the top, finding each inline graphic ("^g"). For each
    ''' one it passes the selection's style name to FindandShow, which unhides it if the style is an
    ''' icon style. The selection is collapsed past each match so the next search moves on, and the
    ''' loop stops at the first failed search because wrapping is off. At the end the caret returns
    ''' to the top and the browser target is set to page.
    ''' </summary>
    Public Function ShowIcons() As Object

        'show the icons here
        Dim iDone As Boolean

        ' Screen updating stays off for the whole search so the selection does not redraw at each
        ' match; it is turned back on before the message box.
        wApp.ScreenUpdating = False

        wApp.Selection.HomeKey(Word.WdUnits.wdStory)
        iDone = False

        With wApp

            While iDone = False
                With .Selection.Find
                    .ClearFormatting()
                    .Text = "^g"
                    .Replacement.Text = ""
                    .Forward = True
                    .Wrap = Word.WdFindWrap.wdFindStop
                    .Execute()
                End With

                If .Selection.Find.Found Then
                    ' The selection's Style is returned as a plain object and is cast to
                    ' Word.Style to read its local name.
                    FindandShow(CType(.Selection.Style, Word.Style).NameLocal)
                    ' Collapsing to the end is what makes the loop advance; without it Find would
                    ' match the same graphic again.
                    .Selection.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                Else
                    iDone = True
                End If
            End While

            .Selection.HomeKey(Word.WdUnits.wdStory)
            .Browser.Target = Word.WdBrowseTarget.wdBrowsePage

        End With

        wApp.ScreenUpdating = True

        MessageBox.Show(Resources.ResourceStrings.cMsg_ActionSuccessful, ThisAddin.ProductName, MessageBoxButtons.OK,
            MessageBoxIcon.Information)
        ' Returns True as an Object, so callers get a boxed Boolean.
        Return True

    End Function

    ''' <summary>
    ''' Hides the selection when its style name is one of the icon styles; inside a table it first
    ''' selects the whole first cell of the selection, so the hidden format covers the cell's
    ''' contents.
    ''' </summary>
    Private Sub FindandHide(ByVal StyleName As String)

        Dim isIcon As Boolean
        Dim cel As Word.Cell

        VerifyLGPIcon(isIcon, StyleName)
        If isIcon = True Then
            If CBool(wApp.Selection.Information(Word.WdInformation.wdWithInTable)) Then
                cel = wApp.Selection.Cells(1)
                cel.Select()
            End If
            wApp.Selection.Font.Hidden = True
        End If

    End Sub

    ''' <summary>
    ''' Unhides the selection when its style name is one of the icon styles, using the same
    ''' table-cell widening as FindandHide.
    ''' </summary>
    Private Sub FindandShow(ByVal StyleName As String)

        Dim isIcon As Boolean
        Dim cel As Word.Cell

        VerifyLGPIcon(isIcon, StyleName)
        If isIcon = True Then
            If CBool(wApp.Selection.Information(Word.WdInformation.wdWithInTable)) Then
                cel = wApp.Selection.Cells(1)
                cel.Select()
            End If
            wApp.Selection.Font.Hidden = False

        End If

    End Sub

    ''' <summary>
    ''' Sets result to True only for the exact style names listed below and to False for anything
    ''' else, including an empty name; matching follows the module's string compare setting.
    ''' </summary>
    Private Sub VerifyLGPIcon(ByRef result As Boolean, ByVal StyleName As String)

        result = False

        Select Case StyleName

            Case "zLGPIconAssessment"
                result = True

            Case "zLGPIconAudio"
                result = True

            Case "zLGPIconC1"
                result = True

            Case "zLGPIconC2"
                result = True

            Case "zLGPIconC3"
                result = True

            Case "zLGPIconC4"
                result = True

            Case "zLGPIconC5"
                result = True

            Case "zLGPIconC6"
                result = True

            Case "zLGPIconCapture"
                result = True

            Case "zLGPIconCaseStudy"
                result = True

            Case "zLGPIconCheck"
                result = True

            Case "zLGPIconComputer"
                result = True

            Case "zLGPIconEmpty"
                result = True

            Case "zLGPIconFlipchart"
                result = True

            Case "zLGPIconGroupActivity"
                result = True

            Case "zLGPIconHandouts"
                result = True

            Case "zLGPIconInstGame"
                result = True

            Case "zLGPIconKeyPoints"
                result = True

            Case "zLGPIconLabExercise"
                result = True

            Case "zLGPIconLCD"
                result = True

            Case "zLGPIconOverhead"
                result = True

            Case "zLGPIconParticipantWorkbook"
                result = True

            Case "zLGPIconProcessSteps"
                result = True

            Case "zLGPIconProgramPurpose"
                result = True

            Case "zLGPIconQA"
                result = True

            Case "zLGPIconRolePlay"
                result = True

            Case "zLGPIconSay"
                result = True

            Case "zLGPIconObjective"
                result = True

            Case "zLGPIconLessonTime"
                result = True

            Case "zLGPIconTool"
                result = True

            Case "zLGPIconSpeakerNotes"
                result = True

            Case "zLGPIconTransition"
                result = True

            Case "zLGPIconVideo"
                result = True

            Case "zLGPIconHighlight"
                result = True

            Case "zLGPIconPictureImage"
                result = True

        End Select

    End Sub

#Region "Has Tags"

    ''' <summary>
    ''' Returns True when any slide has a non-empty Topic or Sub Topic tag. Every slide is checked,
    ''' even after a match is found, and a presentation with no slides returns False.
    ''' </summary>
    Private Function DeckHasTags(ByRef pres As PPT.Presentation) As Boolean

        Dim i As Integer

        DeckHasTags = False
        For i = 1 To pres.Slides.Count
            If pres.Slides(i).Tags("Topic") <> "" Then DeckHasTags = True
            If pres.Slides(i).Tags("Sub Topic") <> "" Then DeckHasTags = True
        Next i

    End Function

#End Region

End Module
