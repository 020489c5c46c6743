Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Tools.Ribbon
Imports System.Reflection
Imports PPT = Microsoft.Office.Interop.PowerPoint

Partial Module wrdDocs

#Region "Functions"

    ''' <summary>
    ''' Builds the Word document of the presentation pptFile names from the template ThisAddin.sFile
    ''' names: the cover title and subtitle in its bookmarks (slide 1's picture too with CoverPage),
    ''' a table of contents when the deck has topic markers, then for each slide not tagged Skip its
    ''' Topic and Sub Topic headings, picture, caption, time and notes (only the blocks of the chosen
    ''' roles when any is chosen). A slide whose place on the page (gPGBmkNbr, from the slots per page
    ''' the template gives its layout) is 1 starts a page. Saved beside the presentation under its
    ''' name and shown; False on any failure.
    ''' </summary>
    Public Function PPTDoc_New() As Boolean
        Dim pres As PPT.Presentation = Nothing
        Dim tDoc As Document
        Dim doc As Document
        Dim roles As New List(Of String)
        Dim q As Integer
        Dim n As String
        Dim caption As String

        Try
            For Each p As PPT.Presentation In pApp.Presentations
                If p.FullName = pptFile Then
                    pres = p
                End If
            Next

            ' The roles whose notes blocks are copied; with none chosen the whole notes are.
            If PresenterOnlyNotes Then
                roles.Add("presenter")
            End If
            If ParticipantOnlyNotes Then
                roles.Add("participant")
            End If
            If ProducerOnlyNotes Then
                roles.Add("producer")
            End If

            If GetObj("Word.Application") Then
                wApp = wObj
            Else
                wApp = CreateObject("Word.Application")
            End If
            ScreenOff(wApp)

            TemplateDoc = ThisAddin.pfTemplates & ThisAddin.sFile & ".dotx"
            tDoc = wApp.Documents.Open(TemplateDoc)
            doc = wApp.Documents.Add(TemplateDoc)
            ConvertDoc(doc)
            AddPageBorder(tDoc, doc, 1)
            SetLGPEnvironment(wApp, doc)

            ' Each slide's layout (its own, else slide 1's default) and the slots per page the
            ' template gives it, for SetBookmarkValues.
            DefaultLayout = pres.Slides(1).Tags("Layout-Default")
            For Each sld As PPT.Slide In pres.Slides
                n = sld.Tags("Layout-Default")
                If n = "" Then
                    n = DefaultLayout
                End If
                slotsPerPage = getDocVar(n, tDoc)
                If slotsPerPage = "" Then
                    slotsPerPage = "1"
                End If
                sld.Tags.Add("gPGLayout", "Lay" & slotsPerPage & n)
            Next
            SetBookmarkValues(pres)
            tDoc.Close(WdSaveOptions.wdDoNotSaveChanges)

            q = Val(pres.Slides(1).Tags("Quality"))
            wrkDir = IO.Path.GetDirectoryName(pptFile)
            partName = IO.Path.GetFileNameWithoutExtension(pptFile)

            ' Cover page
            doc.Bookmarks("CPTitle").Range.Text = PresentationName
            doc.Bookmarks("CPSubtitle").Range.Text = PresentationSubtitle
            sRng = doc.Range(doc.Bookmarks("CPSubtitle").Range.End + 1, doc.Bookmarks("CPSubtitle").Range.End + 1)
            If CoverPage Then
                sRng.InlineShapes.AddPicture(SlidePicture(pres.Slides(1), q))
            End If
            If DeckHasTags(pres) Then
                doc.TablesOfContents.Add(sRng, True, 1, 2)
            End If

            ' The notes of each slide are taken apart in a work document.
            notesDoc = wApp.Documents.Add()
            notesDoc.SaveAs2(IO.Path.Combine(IO.Path.GetTempPath(), ThisAddin.zWorkDoc))

            done = False
            For Each sld As PPT.Slide In pres.Slides
                If sld.Tags("Skip") <> "Y" Then
                    If done AndAlso sld.Tags("gPGBmkNbr") = "1" Then
                        AddPara(doc, vbFormFeed, "Normal")
                    End If
                    done = True

                    If sld.Tags("Topic") <> "" Then
                        AddPara(doc, sld.Tags("Topic"), "Heading 1")
                    End If
                    If sld.Tags("Sub Topic") <> "" Then
                        AddPara(doc, sld.Tags("Sub Topic"), "Heading 2")
                    End If
                    If Not HideSlide Then
                        AddPara(doc, "", "Normal").InlineShapes.AddPicture(SlidePicture(sld, q))
                    End If

                    slideTitle = ""
                    For Each s As PPT.Shape In sld.Shapes
                        If s.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
                            Select Case s.PlaceholderFormat.Type
                                Case PPT.PpPlaceholderType.ppPlaceholderTitle,
                                     PPT.PpPlaceholderType.ppPlaceholderCenterTitle,
                                     PPT.PpPlaceholderType.ppPlaceholderVerticalTitle
                                    slideTitle = s.TextFrame.TextRange.Text
                            End Select
                        End If
                    Next
                    If Not HideCapture Then
                        caption = Resources.ResourceStrings.cMsg_Slide & " " & sld.SlideNumber
                        If slideTitle <> "" Then
                            caption = caption & ": " & slideTitle
                        End If
                        AddPara(doc, caption, "Caption")
                    End If

                    If PresenterTime AndAlso sld.Tags("Pririno_SlideTime") <> "" Then
                        AddPara(doc, Resources.ResourceStrings.Notes_Time & " " & sld.Tags("Pririno_SlideTime") & " " & Resources.ResourceStrings.Notes_Minutes, "Normal")
                    End If

                    notesUstring = sld.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text
                    If Not HideNotes AndAlso notesUstring <> "" Then
                        If roles.Count = 0 Then
                            AddPara(doc, notesUstring, "Normal")
                        End If
                        For Each r As String In roles
                            notesDoc.Content.Text = notesUstring
                            sRng = doc.Range(doc.Content.End - 1, doc.Content.End - 1)
                            PasteNotesSpecial(sRng, sld, notesDoc.Content, "<" & r & " only>^p", "</end " & r & " only>")
                        Next
                    End If
                End If
            Next
            CleanUp(notesDoc, sRng)

            doc.Activate()
            If DemoMode Then
                SetWatermarks(wApp, doc)
            End If
            UpdateAllFields(wApp)
            GoHome(wApp)
            strCurDoc = IO.Path.Combine(wrkDir, partName & ".docx")
            doc.SaveAs2(strCurDoc)
            UpdateLinkedFileTags()
            ScreenOn(wApp)
            wApp.Visible = True
            Return True

        Catch ex As Exception
            If wApp IsNot Nothing Then
                ScreenOn(wApp)
            End If
            Return False
        End Try
    End Function

    ''' <summary>A paragraph of text in the style, put before the document's last paragraph mark.</summary>
    Private Function AddPara(ByVal doc As Document, ByVal text As String, ByVal style As String) As Range
        Dim rng As Range = doc.Range(doc.Content.End - 1, doc.Content.End - 1)
        rng.InsertAfter(text & vbCr)
        rng.Style = style
        rng.Collapse(WdCollapseDirection.wdCollapseStart)
        Return rng
    End Function

    ''' <summary>
    ''' The slide's picture beside the presentation, in the chosen format at q dots per inch (96 when
    ''' none) of a 13.33 inch slide.
    ''' </summary>
    Private Function SlidePicture(ByVal sld As PPT.Slide, ByVal q As Integer) As String
        Dim picFile As String = IO.Path.Combine(wrkDir, partName & strFormat & sld.SlideIndex & "." & LCase(extFormatName))
        If q = 0 Then
            q = 96
        End If
        sld.Export(picFile, extFormatName, q * 40 \ 3)
        Return picFile
    End Function
#End Region

End Module
