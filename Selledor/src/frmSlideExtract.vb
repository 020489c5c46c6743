' Copies content from the active PowerPoint presentation into a new Word document, slide by slide,
' according to the checkboxes on this dialog. OK_Button_Click checks the choices, sets the export
' resolution and image format, attaches to a running Word or starts one, and then walks the
' slides. It calls ExtractWord for each slide that is in the whole deck or carries the selection
' tag. ExtractWord writes a bold slide heading and calls one extractor per ticked category, and
' each extractor appends an underlined subheading and its content at the shared Word range
' mywordr. Charts, pictures, SmartArt, tables, media and notes go through the clipboard with Copy
' and Paste, slide text and comments are inserted as plain strings, and slide images pass through
' a file in workFolder.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop.PowerPoint
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO

Imports System.Windows.Forms


Public Class frmSlideExtract
    ''' <summary>
    ''' The application and presentation are bound when the form is created, so objPres stays the
    ''' presentation that was active then. The slide selection for a partial run is read later from
    ''' whatever window is active when OK is pressed.
    ''' </summary>
    Dim objPPT As PowerPoint.Application = Globals.ThisAddin.Application
    Dim objPres As PowerPoint.Presentation = objPPT.ActivePresentation
    Dim currSlide As PowerPoint.Slide
    ''' <summary>
    ''' Insertion range shared by every extractor. Each one writes at this range and collapses it to
    ''' its end, so content builds up in the order of the calls. OK_Button_Click sets it only after
    ''' the new Word document exists, and every extractor needs it set.
    ''' </summary>
    Dim mywordr As Word.Range = Nothing
    Dim WordApp As Word.Application
    Private Shared xTempFolder As String = Nothing
    Dim checkImage As Boolean = False
    Dim checkNotes As Boolean = False
    Dim checkText As Boolean = False
    Dim checkVideo As Boolean = False
    Dim checkTable As Boolean = False
    Dim checkCharts As Boolean = False
    Dim checkSmartArt As Boolean = False
    Private Shared checkPictures As Boolean = False
    Dim sImageFolder As String = Nothing
    ''' <summary>
    ''' Work folder under the presentation's own directory, fixed when the form is created.
    ''' ImportImages writes one image per slide here and deletes it right after inserting it.
    ''' </summary>
    Dim workFolder As String = objPPT.ActivePresentation.Path & "\slideExtract\"
    Private Shared iSaveAs As Integer = 0
    ''' <summary>
    ''' The format buttons in OK_Button_Click set the extension and the Export filter name.
    ''' ImportImages uses them to name and write each slide image.
    ''' </summary>
    Dim myext As String = Nothing
    Dim myimagetype As String = Nothing
    Dim myScale As Integer = 0

    ''' <summary>
    ''' Runs the whole extraction. The guards below stop with a red message when the deck is empty,
    ''' no category is ticked, or the chosen range has no slides, and all of them run before Word is
    ''' started.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click

        Dim slide As PowerPoint.Slide
        Dim myRange As PowerPoint.SlideRange = Nothing
        Dim myDoc As Word.Document = Nothing
        Dim tempFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        Dim progressValue As Integer = 0
        Dim nextStepSlide As Integer
        Dim totalslides As Integer = 0
        Dim slidecount As Integer = 0
        Dim slidecounter As Integer = 0
        ' From here on, any failing statement in this handler falls through to the next one. A
        ' failure up to starting Word (the registry writes, the folder, Word) stops the run with
        ' its message once Word is reached; later ones, such as the final folder delete, give none.
        On Error Resume Next

        If objPres.Slides.Count = 0 Then
            Beep()
            MsgText.Text = Resources.ResourceStrings.Error_NothingToExtract
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If
        If extImages.Checked = False And extText.Checked = False And extNotes.Checked = False And extPictures.Checked = False And
            extCharts.Checked = False And extSmartArt.Checked = False And extTables.Checked = False And extVideo.Checked = False And extComments.Checked = False Then
            Beep()
            MsgText.Text = Resources.ResourceStrings.Error_NoSelectionsMarked
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If
        ' The work folder is needed only for slide images, so it is created only when that
        ' category is ticked. A later run that finds it missing creates it again.
        If extImages.Checked = True Then
            If Not (System.IO.Directory.Exists(workFolder)) Then System.IO.Directory.CreateDirectory(workFolder)
        End If
        ' With extAll the range is the whole deck. Otherwise it is the slides selected in the
        ' active window, which tagObjects marks further down when extSelective is ticked.
        If extAll.Checked = True Then
            myRange = objPres.Slides.Range
        Else
            myRange = objPPT.ActiveWindow.Selection.SlideRange
        End If
        If myRange.Count = 0 Then
            Beep()
            MsgText.Text = Resources.ResourceStrings.Error_NothingSelected
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If
        ' Each resolution button writes its own value to the same registry entry. If none is
        ' checked, the entry keeps whatever value it had before.
        If Button96.Checked Then
            ' The chosen resolution is written to the user's PowerPoint Options key, where slide
            ' Export reads it, before any slide is exported, so Export in ImportImages runs after
            ' it. The value stays in the registry after the dialog closes.
            Global.Selledor.My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & "\PowerPoint\Options", "ExportBitmapResolution", 96, Microsoft.Win32.RegistryValueKind.DWord)
        End If
        If Button150.Checked Then
            Global.Selledor.My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & "\PowerPoint\Options", "ExportBitmapResolution", 150, Microsoft.Win32.RegistryValueKind.DWord)
        End If
        If Button220.Checked Then
            Global.Selledor.My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & "\PowerPoint\Options", "ExportBitmapResolution", 220, Microsoft.Win32.RegistryValueKind.DWord)
        End If
        If Button300.Checked Then
            Global.Selledor.My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & "\PowerPoint\Options", "ExportBitmapResolution", 300, Microsoft.Win32.RegistryValueKind.DWord)
        End If

        ' Each format button sets the extension and the filter name together. If none is checked,
        ' both fields keep their values from an earlier run, or Nothing on the first run.
        If Me.ButtonJPG.Checked Then
            myScale = 17
            myext = ".jpg"
            myimagetype = "image/JPG"
        End If
        If Me.ButtonPNG.Checked Then
            myScale = 18
            myext = ".png"
            myimagetype = "image/PNG"
        End If
        If Me.ButtonTIF.Checked Then
            myScale = 21
            myext = ".tif"
            myimagetype = "image/TIF"
        End If


        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue
        iSaveAs = 0
        ' The dialog is hidden while Word is found or started. It is shown again once the new
        ' document and its range exist.
        Me.Hide()
        ' A running WINWORD process means the instance is attached with GetActiveObject; otherwise
        ' a new visible Word is started. In both cases a fresh document receives the output.
        If Process.GetProcessesByName("WINWORD").Count > 0 Then
            WordApp = CType(System.Runtime.InteropServices.Marshal.GetActiveObject("Word.Application"), Word.Application)
            WordApp.Visible = True
            WordApp.WindowState = Word.WdWindowState.wdWindowStateNormal
        Else
            WordApp = New Word.Application
            WordApp.Visible = True
        End If
        myDoc = WordApp.Documents.Add()
        myDoc.Activate()
        ' In the new, empty document the selection range sits at its start, so extraction begins
        ' at the top of the document.
        mywordr = WordApp.Selection.Range
        Me.Show()
        ' By this point a new Word document may already be open, even when the run stops here.
        If Err.Number <> 0 Then
            Beep()
            MsgText.Text = Resources.ResourceStrings.cMsg_ActionFailed & " " & Err.Description
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If
        ' Progress moves in tenths of the deck, and the Double quotient is converted to Integer
        ' with banker's rounding. For 50 slides nextStepSlide is 5, so the bar shows 10 at slide
        ' 5, 20 at slide 10, and 100 at slide 50. For 10 slides or fewer, nextStepSlide equals
        ' totalSlides and the bar goes from 2 straight to 100 on the last slide.
        totalSlides = objPres.Slides.Count
        If totalSlides > 10 Then
            nextStepSlide = totalSlides / 10
        Else
            nextStepSlide = totalSlides
        End If
        ProgressBar1.Value = 2
        Me.Refresh()
        ' Tagging has to happen before the loop, because in partial mode the loop writes only
        ' slides that carry the tag. When extAll is clear and extSelective is not checked, no tags
        ' are added here, so only slides already carrying the tag are written.
        If extSelective.Checked Then tagObjects(myRange)

        ' The loop and the progress bar always cover the full deck; the tag test below decides
        ' which slides are written.
        For Each slide In objPres.Slides
            slidecounter += 1
            If slidecounter = totalSlides Then
                progressValue = 100
                ProgressBar1.Value = progressValue
            ElseIf slidecounter = nextStepSlide Then
                progressValue += 10
                nextStepSlide = nextStepSlide + (totalSlides / 10)
                If progressValue > 100 Then progressValue = 100
                ProgressBar1.Value = progressValue
            End If
            If extAll.Checked Then
                ExtractWord(slide)
            Else
                ' The tag is removed as each slide is written, and tagObjects also clears all tags
                ' before marking. A later run therefore starts from its own marks only.
                If slide.Tags(globalKey) = globalValue Then
                    slide.Tags.Delete(globalKey)
                    ExtractWord(slide)
                End If
            End If
        Next
        ' Asks whether to open Word's Translate task pane on the result. Answering No leaves Word
        ' as it is.
        If MsgBox(Resources.ResourceStrings.frmExtOth1, MsgBoxStyle.YesNo, ThisAddin.ProductName) = MsgBoxResult.Yes Then WordApp.TaskPanes(Word.WdTaskPanes.wdTaskPaneTranslate).Visible = True
        ' OK stays disabled once the run reaches this point, so another extraction means opening
        ' the dialog again.
        OK_Button.Enabled = False
        Cancel_Button.Focus()
        MsgText.Text = Resources.ResourceStrings.cMsg_ActionSuccessful
        MsgText.ForeColor = Color.Blue
        Beep()
        Me.Refresh()
        ' Directory.Delete without the recursive flag removes only an empty folder. ImportImages
        ' deletes each image after inserting it, which in the normal case leaves the folder empty.
        If System.IO.Directory.Exists(workFolder) Then System.IO.Directory.Delete(workFolder)
    End Sub

    ''' <summary>
    ''' Writes one slide's block: a bold heading with the slide number, then one section per ticked
    ''' category. The sections appear in Word in the fixed call order below.
    ''' </summary>
    Private Sub ExtractWord(o As PowerPoint.Slide)
        mywordr.InsertParagraphBefore()
        ' The heading ends with vbCr, so the slide number heading stays a paragraph of its own.
        With mywordr
            .Text = Resources.ResourceStrings.frmExtOth2 & " " & o.SlideNumber.ToString & vbCr
            .Font.Bold = True
        End With
        ' Collapsing to the end moves the insertion point past the heading, so the next text is
        ' added after it instead of replacing it.
        mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
        If extImages.Checked Then ImportImages(o)
        If extCharts.Checked Then ExtractCharts(o)
        If extComments.Checked Then ExtractComments(o)
        If extNotes.Checked Then ExtractNotes(o)
        If extPictures.Checked Then ImportPictures(o)
        If extSmartArt.Checked Then ExtractSmartArt(o)
        If extTables.Checked Then ExtractTables(o)
        If extText.Checked Then ExtractText(o)
        If extVideo.Checked Then ExtractVideo(o)
    End Sub
    ''' <summary>
    ''' Adds a chart subheading, then pastes each chart on the slide into its own paragraph, whether
    ''' it is a free chart shape or a placeholder holding a chart. Each Copy replaces what the
    ''' clipboard held before. On an exception a warning is shown and ExtractWord goes on with the
    ''' next category.
    ''' </summary>
    Private Sub ExtractCharts(o As PowerPoint.Slide)
        Try
            mywordr.InsertParagraphBefore()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

            With mywordr
                .Text = Resources.ResourceStrings.frmExtOth3 & " " & o.SlideNumber.ToString & vbCr
                .Font.Underline = Word.WdUnderline.wdUnderlineSingle
            End With

            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            For Each oshp As PowerPoint.Shape In o.Shapes
                If oshp.Type = Microsoft.Office.Core.MsoShapeType.msoChart Then
                    oshp.Copy()
                    ' InsertParagraphBefore extends the range over a new paragraph mark, and
                    ' MoveStart by one paragraph moves the start past that mark. Paste then lands
                    ' after the break instead of replacing it.
                    mywordr.InsertParagraphBefore()
                    mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                    mywordr.Paste()
                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                Else
                    If oshp.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
                        ' A placeholder is copied only when it reports a chart as its content and
                        ' HasChart is also true.
                        If oshp.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoChart Then
                            If oshp.HasChart Then
                                oshp.Copy()
                                mywordr.InsertParagraphBefore()
                                mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                                mywordr.Paste()
                                mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                            End If
                        End If
                    End If
                End If
            Next
            ' The section is closed with a paragraph mark after the last pasted item, and the
            ' range start moves past it for the next section.
            mywordr.InsertParagraphAfter()
            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Resources.ResourceStrings.frmExtOth4, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Renders the whole slide to an image with PowerPoint's Export, inserts that file into Word as
    ''' an inline picture, then deletes the file. No subheading is written for this section.
    ''' </summary>
    Private Sub ImportImages(o As PowerPoint.Slide)

        Try
            mywordr.InsertParagraphBefore()
            ' The file name is the sldText resource, then the slide number, then myext. For slide
            ' 3 as JPG this is that text followed by 3.jpg inside workFolder, and the same path is
            ' rebuilt for the insert and the delete.
            o.Export(Path:=workFolder & Resources.ResourceStrings.sldText & o.SlideNumber.ToString & myext, FilterName:=myimagetype, ScaleWidth:=0, ScaleHeight:=0)
            mywordr.InlineShapes.AddPicture(workFolder & Resources.ResourceStrings.sldText & o.SlideNumber.ToString & myext)
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            ' Deleting right after the insert keeps workFolder empty for the final
            ' Directory.Delete.
            System.IO.File.Delete(workFolder & Resources.ResourceStrings.sldText & o.SlideNumber.ToString & myext)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Resources.ResourceStrings.frmExtText1, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Err.Clear()
        End Try

    End Sub
    ''' <summary>
    ''' Appends a notes subheading, then the text of the notes page's second placeholder and of each
    ''' text box on the notes page. Each is pasted with its formatting through the clipboard and
    ''' followed by a paragraph mark. With On Error Resume Next, a failing statement is skipped
    ''' without a message.
    ''' </summary>
    Private Sub ExtractNotes(o As PowerPoint.Slide)

        On Error Resume Next
        mywordr.InsertParagraphBefore()

        mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
        Dim myshp As PowerPoint.Shape
        With mywordr
            .Text = Resources.ResourceStrings.frmSlideExtractNotes & " " & o.SlideNumber.ToString & vbCr
            .Font.Underline = Word.WdUnderline.wdUnderlineSingle
        End With
        mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
        ' The test is written as not equal to msoFalse, so any other value counts as having text.
        If Not (o.NotesPage.Shapes.Placeholders(2).TextFrame.HasText = MsoTriState.msoFalse) Then
            o.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Copy()
            mywordr.Paste()
            ' Err is cleared after each paste, so an error from one item does not stay in Err.
            If Err.Number <> 0 Then Err.Clear()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            mywordr.InsertParagraphAfter()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
        End If
        ' Only shapes of type text box are taken in this loop; placeholders, including the one
        ' handled above, are not.
        For Each myshp In o.NotesPage.Shapes
            If myshp.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                If myshp.HasTextFrame Then
                    myshp.TextFrame.TextRange.Copy()
                    mywordr.Paste()
                    If Err.Number <> 0 Then Err.Clear()
                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                    mywordr.InsertParagraphAfter()
                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pastes pictures and linked pictures under a pictures subheading, each into its own
    ''' paragraph, whether the shape is free or a placeholder. A placeholder is copied before its
    ''' content is checked, and it is pasted only when it holds a picture and has no text frame.
    ''' </summary>
    Private Sub ImportPictures(o As PowerPoint.Slide)

        Try
            mywordr.InsertParagraphBefore()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            With mywordr
                .Text = Resources.ResourceStrings.frmSlideExtractPictures & " " & o.SlideNumber.ToString & vbCr
                .Font.Underline = Word.WdUnderline.wdUnderlineSingle
            End With
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            For Each oshp As PowerPoint.Shape In o.Shapes
                If oshp.Type = Microsoft.Office.Core.MsoShapeType.msoPicture OrElse oshp.Type = Microsoft.Office.Core.MsoShapeType.msoLinkedPicture Then
                    oshp.Copy()
                    mywordr.InsertParagraphBefore()
                    mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                    mywordr.Paste()
                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                Else
                    If oshp.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
                        oshp.Copy()
                        If oshp.PlaceholderFormat.ContainedType = MsoShapeType.msoPicture OrElse oshp.PlaceholderFormat.ContainedType = MsoShapeType.msoLinkedPicture Then
                            If oshp.HasTextFrame = MsoTriState.msoFalse Then
                                mywordr.InsertParagraphBefore()
                                mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                                mywordr.Paste()
                                mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                            End If
                        End If
                    End If
                End If
            Next
            mywordr.InsertParagraphAfter()
            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
        Catch ex As Exception
            Err.Clear()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            mywordr.InsertParagraphAfter()
            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same paste pattern as ExtractCharts, for SmartArt shapes and for placeholders
    ''' whose content type is SmartArt.
    ''' </summary>
    Private Sub ExtractSmartArt(o As PowerPoint.Slide)

        Try
            mywordr.InsertParagraphBefore()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

            With mywordr
                .Text = Resources.ResourceStrings.frmSlideExtractSmartArt & " " & o.SlideNumber.ToString & vbCr
                .Font.Underline = Word.WdUnderline.wdUnderlineSingle
            End With

            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            For Each oshp As PowerPoint.Shape In o.Shapes
                If oshp.Type = Microsoft.Office.Core.MsoShapeType.msoSmartArt Then
                    oshp.Copy()
                    mywordr.InsertParagraphBefore()
                    mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                    mywordr.Paste()
                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                Else
                    If oshp.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
                        If oshp.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoSmartArt Then
                            oshp.Copy()
                            mywordr.InsertParagraphBefore()
                            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                            mywordr.Paste()
                            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                        End If
                    End If
                End If
            Next
            mywordr.InsertParagraphAfter()
            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Resources.ResourceStrings.frmExtOth5, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Err.Clear()
        End Try


    End Sub
    ''' <summary>
    ''' Pastes each table through the clipboard under a tables subheading. A shape counts as a table
    ''' when its type is msoTable or its HasTable is true, so placeholders reporting HasTable pass
    ''' the same test.
    ''' </summary>
    Private Sub ExtractTables(o As PowerPoint.Slide)

        Try
            mywordr.InsertParagraphBefore()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

            With mywordr
                .Text = Resources.ResourceStrings.frmExtOth6 & " " & o.SlideNumber.ToString & vbCr
                .Font.Underline = Word.WdUnderline.wdUnderlineSingle
            End With

            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

            For Each oshp As PowerPoint.Shape In o.Shapes
                If oshp.Type = Microsoft.Office.Core.MsoShapeType.msoTable OrElse oshp.HasTable = MsoTriState.msoTrue Then
                    oshp.Copy()
                    mywordr.InsertParagraphBefore()
                    mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                    mywordr.Paste()
                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                End If
            Next
            mywordr.InsertParagraphAfter()
            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Resources.ResourceStrings.frmExtOth7, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Err.Clear()
        End Try

    End Sub
    ''' <summary>
    ''' Writes the text of each shape as separate paragraphs. InsertAfter adds plain strings, so no
    ''' formatting from the slide is kept. Shapes whose names begin with the date or slide-number
    ''' placeholder names from the resources are skipped.
    ''' </summary>
    Private Sub ExtractText(o As PowerPoint.Slide)
        Dim shapeText As String

        Try
            mywordr.InsertParagraphBefore()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

            With mywordr
                .Text = Resources.ResourceStrings.frmExtText3 & " " & o.SlideNumber.ToString & vbCr
                .Font.Underline = Word.WdUnderline.wdUnderlineSingle
            End With

            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            For Each shp As PowerPoint.Shape In o.Shapes
                If shp.Name.StartsWith(Resources.ResourceStrings.ppt_DatePlaceholder) = False And shp.Name.StartsWith(Resources.ResourceStrings.ppt_SlideNbrPlaceholder) = False Then
                    ' Shapes with a text frame take this branch. The table, SmartArt, comment and
                    ' callout branches are reached only by shapes whose HasTextFrame is not
                    ' msoTrue.
                    If shp.HasTextFrame = MsoTriState.msoTrue Then
                        If shp.TextFrame.HasText = MsoTriState.msoTrue Then
                            shapeText = shp.TextFrame.TextRange.Text
                            mywordr.InsertParagraphBefore()
                            mywordr.InsertAfter(shapeText)
                            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                        End If
                    ElseIf shp.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
                        If shp.PlaceholderFormat.ContainedType = MsoShapeType.msoTable Then
                            ' Cells are read row by row. A 2 by 3 table gives up to six
                            ' paragraphs, in the order (1,1), (1,2), (1,3), (2,1), (2,2), (2,3),
                            ' with empty cells skipped.
                            For i = 1 To shp.Table.Rows.Count
                                For j = 1 To shp.Table.Columns.Count
                                    If shp.Table.Cell(i, j).Shape.TextFrame.HasText Then
                                        shapeText = shp.Table.Cell(i, j).Shape.TextFrame.TextRange.Text
                                        mywordr.InsertParagraphBefore()
                                        mywordr.InsertAfter(shapeText)
                                        mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                    End If
                                Next
                            Next
                        End If
                    ElseIf shp.Type = MsoShapeType.msoTable OrElse shp.HasTable = MsoTriState.msoTrue Then
                        For i = 1 To shp.Table.Rows.Count
                            For j = 1 To shp.Table.Columns.Count
                                If shp.Table.Cell(i, j).Shape.TextFrame.HasText Then
                                    shapeText = shp.Table.Cell(i, j).Shape.TextFrame.TextRange.Text
                                    mywordr.InsertParagraphBefore()
                                    mywordr.InsertAfter(shapeText)
                                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                End If
                            Next
                        Next
                    ElseIf shp.Type = MsoShapeType.msoSmartArt Then
                        ' SmartArt text is read from its group items, with one paragraph for each
                        ' item that has text.
                        Dim groupItems As PowerPoint.GroupShapes = shp.GroupItems
                        If groupItems.Count > 0 Then
                            For i As Integer = 1 To groupItems.Count
                                If groupItems.Item(i).TextFrame.HasText Then
                                    shapeText = groupItems.Item(i).TextFrame.TextRange.Text
                                    mywordr.InsertParagraphBefore()
                                    mywordr.InsertAfter(shapeText)
                                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                End If
                            Next
                        End If
                    ElseIf shp.Type = MsoShapeType.msoComment Or shp.Type = MsoShapeType.msoCallout Then
                        Dim groupItems As PowerPoint.GroupShapes = shp.GroupItems
                        If groupItems.Count > 0 Then
                            For i As Integer = 1 To groupItems.Count
                                If groupItems.Item(i).TextFrame.HasText Then
                                    shapeText = groupItems.Item(i).TextFrame.TextRange.Text
                                    mywordr.InsertParagraphBefore()
                                    mywordr.InsertAfter(shapeText)
                                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                                End If
                            Next
                        End If
                    End If
                End If
            Next
            mywordr.InsertParagraphAfter()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Resources.ResourceStrings.frmExtText4, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' Lists each slide comment on its own line: the author, the comment date converted with CStr
    ''' (which follows the current culture), an arrow, then the comment text. With On Error Resume
    ''' Next, a statement that fails is skipped and the loop carries on.
    ''' </summary>
    Private Sub ExtractComments(o As PowerPoint.Slide)

        Dim pComment As String
        Dim i As Integer = 0
        Dim iCount As Integer
        On Error Resume Next
        mywordr.InsertParagraphBefore()
        mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

        With mywordr
            .Text = Resources.ResourceStrings.frmExtText8 & " " & o.SlideNumber.ToString & vbCr
            .Font.Underline = Word.WdUnderline.wdUnderlineSingle
        End With

        mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

        ' With no comments, only the subheading and a closing paragraph mark are written.
        If o.Comments.Count > 0 Then
            iCount = o.Comments.Count
            For i = 1 To iCount
                pComment = o.Comments.Item(i).Text

                mywordr.InsertParagraphBefore()
                ' The header part and the comment text are inserted separately, with a collapse in
                ' between, so the text follows the arrow on the same line.
                mywordr.InsertAfter(o.Comments.Item(i).Author & " " & CStr(o.Comments.Item(i).DateTime) & " -> ")
                mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                mywordr.InsertAfter(pComment)
                mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
            Next
        End If

        mywordr.InsertParagraphAfter()
        mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

    End Sub

    ''' <summary>
    ''' Pastes media shapes, free or inside media placeholders, under a video subheading, using the
    ''' same paste pattern as ExtractCharts.
    ''' </summary>
    Private Sub ExtractVideo(o As PowerPoint.Slide)

        Try
            mywordr.InsertParagraphBefore()
            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

            With mywordr
                .Text = Resources.ResourceStrings.frmExtOth8 & " " & o.SlideNumber.ToString & vbCr
                .Font.Underline = Word.WdUnderline.wdUnderlineSingle
            End With

            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)

            For Each oshp As PowerPoint.Shape In o.Shapes
                If oshp.Type = MsoShapeType.msoMedia Then
                    oshp.Copy()
                    mywordr.InsertParagraphBefore()
                    mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                    mywordr.Paste()
                    mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                Else
                    If oshp.Type = MsoShapeType.msoPlaceholder Then
                        If oshp.PlaceholderFormat.ContainedType = MsoShapeType.msoMedia Then
                            oshp.Copy()
                            mywordr.InsertParagraphBefore()
                            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)
                            mywordr.Paste()
                            mywordr.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
                        End If
                    End If
                End If
            Next
            mywordr.InsertParagraphAfter()
            mywordr.MoveStart(Word.WdUnits.wdParagraph, 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Resources.ResourceStrings.frmExtOth9, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Closes the dialog with a Cancel result. This handler does not touch Word, the registry or
    ''' the slide tags.
    ''' </summary>
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every category starts cleared and the whole deck is the default scope, so at least one
    ''' category must be ticked before OK gets past its check.
    ''' </summary>
    Private Sub frmSlideExtract_Load(sender As Object, e As EventArgs) Handles Me.Load
        extImages.Checked = False
        extNotes.Checked = False
        extText.Checked = False
        extCharts.Checked = False
        extComments.Checked = False
        extPictures.Checked = False
        extSmartArt.Checked = False
        extTables.Checked = False
        extVideo.Checked = False
        extAll.Checked = True
        ' The partial-run branch of OK_Button_Click later reads the slide selection from this same
        ' active window.
        objPPT.ActiveWindow.ViewType = Microsoft.Office.Interop.PowerPoint.PpViewType.ppViewNormal
        MsgText.Text = Resources.ResourceStrings.ForHelp
        MsgText.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Clears the tag from every slide in the deck, then tags the slides of the given range in
    ''' order.
    ''' </summary>
    Private Sub tagObjects(o As PowerPoint.SlideRange)
        Dim i As Integer = 0
        For i = 1 To objPres.Slides.Count
            objPres.Slides(i).Tags.Delete(globalKey)
        Next
        For i = 1 To o.Count
            o(i).Tags.Add(globalKey, globalValue)
            ' When the product is not licensed, tagging stops with a message once i passes 5. The
            ' tag is added before that test, so for a range of 10 slides, slides 1 to 6 carry the
            ' tag and 7 to 10 do not.
            If ThisAddin.ProductIsLicensed = False Then
                If i > 5 Then
                    MessageBox.Show(Resources.ResourceStrings.cMsg_DemoResponse2, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the help text in a separate help window titled with the ribbon group and button
    ''' labels. Show is non-modal, so this dialog stays usable.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim myForm As frmHelp = New frmHelp With {
            .Text = Resources.ResourceStrings.rLbl_Group4 & " -> " & Resources.ResourceStrings.rLbl_Extract_Button
        }
        myForm.RichTextBox1.Text = Resources.ResourceStrings.frmSlideExtract_Help
        myForm.Show()
    End Sub
End Class
