Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Tools.Ribbon
Imports System.Reflection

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
        Dim pres As Microsoft.Office.Interop.PowerPoint.Presentation = Nothing, tDoc As Document, doc As Document
        Dim roles As New List(Of String), q As Integer, n As String
        Try
            For Each p As Microsoft.Office.Interop.PowerPoint.Presentation In pApp.Presentations
                If p.FullName = pptFile Then pres = p
            Next
            If PresenterOnlyNotes Then roles.Add("presenter")
            If ParticipantOnlyNotes Then roles.Add("participant")
            If ProducerOnlyNotes Then roles.Add("producer")
            If GetObj("Word.Application") Then wApp = wObj Else wApp = CreateObject("Word.Application")
            ScreenOff(wApp)
            TemplateDoc = ThisAddin.pfTemplates & ThisAddin.sFile & ".dotx"
            tDoc = wApp.Documents.Open(TemplateDoc)
            doc = wApp.Documents.Add(TemplateDoc)
            ConvertDoc(doc)
            AddPageBorder(tDoc, doc, 1)
            SetLGPEnvironment(wApp, doc)
            DefaultPage = pres.Slides(1).Tags("Layout-Default")
            For Each sld As Microsoft.Office.Interop.PowerPoint.Slide In pres.Slides
                n = If(sld.Tags("Layout-Default") = "", DefaultPage, sld.Tags("Layout-Default"))
                iStrN = getDocVar(n, tDoc)
                sld.Tags.Add("gPGLayout", "Lay" & If(iStrN = "", "1", iStrN) & n)
            Next
            SetBookmarkValues(pres)
            tDoc.Close(WdSaveOptions.wdDoNotSaveChanges)
            q = Val(pres.Slides(1).Tags("Quality"))
            wrkDir = IO.Path.GetDirectoryName(pptFile)
            partName = IO.Path.GetFileNameWithoutExtension(pptFile)
            doc.Bookmarks("CPTitle").Range.Text = PresentationName
            doc.Bookmarks("CPSubtitle").Range.Text = PresentationSubtitle
            sRng = doc.Range(doc.Bookmarks("CPSubtitle").Range.End + 1, doc.Bookmarks("CPSubtitle").Range.End + 1)
            If CoverPage Then sRng.InlineShapes.AddPicture(SlidePicture(pres.Slides(1), q))
            If DeckHasTags(pres) Then doc.TablesOfContents.Add(sRng, True, 1, 2)
            notesDoc = wApp.Documents.Add()
            notesDoc.SaveAs2(IO.Path.Combine(IO.Path.GetTempPath(), ThisAddin.zWorkDoc))
            done = False
            For Each sld As Microsoft.Office.Interop.PowerPoint.Slide In pres.Slides
                If sld.Tags("Skip") = "Y" Then Continue For
                If done AndAlso sld.Tags("gPGBmkNbr") = "1" Then AddPara(doc, ChrW(12), "Normal")
                done = True
                If sld.Tags("Topic") <> "" Then AddPara(doc, sld.Tags("Topic"), "Heading 1")
                If sld.Tags("Sub Topic") <> "" Then AddPara(doc, sld.Tags("Sub Topic"), "Heading 2")
                If Not HideSlide Then AddPara(doc, "", "Normal").InlineShapes.AddPicture(SlidePicture(sld, q))
                slideTitle = ""
                For Each s As Microsoft.Office.Interop.PowerPoint.Shape In sld.Shapes
                    If s.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder AndAlso {1, 3, 5}.Contains(s.PlaceholderFormat.Type) Then slideTitle = s.TextFrame.TextRange.Text
                Next
                If Not HideCapture Then AddPara(doc, Resources.ResourceStrings.cMsg_Slide & " " & sld.SlideNumber & If(slideTitle = "", "", ": " & slideTitle), "Caption")
                If PresenterTime AndAlso sld.Tags("Pririno_SlideTime") <> "" Then AddPara(doc, Resources.ResourceStrings.Notes_Time & " " & sld.Tags("Pririno_SlideTime") & " " & Resources.ResourceStrings.Notes_Minutes, "Normal")
                notesUstring = sld.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text
                If HideNotes OrElse notesUstring = "" Then Continue For
                If roles.Count = 0 Then AddPara(doc, notesUstring, "Normal")
                For Each r In roles
                    notesDoc.Content.Text = notesUstring
                    sRng = doc.Range(doc.Content.End - 1, doc.Content.End - 1)
                    PasteNotesSpecial(sRng, sld, notesDoc.Content, "<" & r & " only>^p", "</end " & r & " only>")
                Next
            Next
            CleanUp(notesDoc, sRng)
            doc.Activate()
            If DemoMode Then SetWatermarks(wApp, doc)
            UpdateAllFields(wApp)
            GoHome(wApp)
            strCurDoc = IO.Path.Combine(wrkDir, partName & ".docx")
            doc.SaveAs2(strCurDoc)
            UpdateLinkedFileTags()
            ScreenOn(wApp)
            wApp.Visible = True
            Return True
        Catch ex As Exception
            If wApp IsNot Nothing Then ScreenOn(wApp)
            Return False
        End Try
    End Function

    ''' <summary>A paragraph of text in the style, put before the document's last paragraph mark.</summary>
    Private Function AddPara(doc As Document, text As String, style As String) As Range
        AddPara = doc.Range(doc.Content.End - 1, doc.Content.End - 1)
        AddPara.InsertAfter(text & vbCr)
        AddPara.Style = style
        AddPara.Collapse(WdCollapseDirection.wdCollapseStart)
    End Function

    ''' <summary>The slide's picture beside the presentation, in the chosen format at q dots per inch
    ''' (96 when none) of a 13.33 inch slide.</summary>
    Private Function SlidePicture(sld As Microsoft.Office.Interop.PowerPoint.Slide, q As Integer) As String
        SlidePicture = IO.Path.Combine(wrkDir, partName & strFormat & sld.SlideIndex & "." & LCase(extFormatName))
        sld.Export(SlidePicture, extFormatName, If(q = 0, 96, q) * 40 \ 3)
    End Function
#End Region

End Module
