' Moves slide text between the active PowerPoint presentation and a Word document laid out as one
' two-column table per slide. Export builds that document: each slide gets a table whose first row
' holds the slide label and whose later rows pair a shape name with its text, and the insertion
' range wRange is carried from one table to the next. Import opens such a document, finds each
' slide's table by its first cell and writes the text back into shapes, table cells, SmartArt
' nodes and notes whose names match. Selective runs first mark slides with a "myProp" tag, and
' each loop removes the tag as it processes the slide. The shared bErr flag and existingDoc path
' carry the import outcome and the chosen file between calls and form instances, while helpers set
' proofing language, fill a second document through a browser-driven translation page and close
' browser windows.
Imports MSO = Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports Resources

Public Class frmSlideTranslation

    ''' <summary>
    ''' The PowerPoint application and its active presentation are captured when the form is
    ''' created, so every export and import works on the presentation that was active at that
    ''' moment.
    ''' </summary>
    Dim appPP As PowerPoint.Application = Globals.ThisAddin.Application
    ''' <summary>
    ''' Assigned on each OK run, either to a running Word instance or to a new one; the helpers
    ''' below also use it for inch-to-point conversion and file dialogs.
    ''' </summary>
    Dim appWD As Word.Application
    Dim mPP As PowerPoint.Presentation = appPP.ActivePresentation
    Dim sld As PowerPoint.Slide

    ''' <summary>
    ''' mDoc is the newly built document on export and the opened document on import; ImportText and
    ''' TranslateText read its tables. mDoc2 is the document whose tables TranslateText fills, and
    ''' it must match mDoc table by table and row by row.
    ''' </summary>
    Dim mDoc As Word.Document
    Dim mDoc2 As Word.Document

    ''' <summary>
    ''' wRange is the moving insertion point of the export. It starts at the body selection,
    ''' CreateSlideNumberTable builds a table there, and CopyTable leaves it just past that table
    ''' for the next slide. TranslateText reuses it for source cells.
    ''' </summary>
    Dim wRange As Word.Range = Nothing
    Dim wRange2 As Word.Range = Nothing

    Dim tagSet As Boolean = False
    Dim showStatus As Boolean = False
    Dim bFlag1 As Boolean = False
    Dim bFlag2 As Boolean = False
    Dim bFlag3 As Boolean = False
    Dim bFlag4 As Boolean = False
    Dim bFlag5 As Boolean = False

    Dim ErrNum As String = Nothing

    ''' <summary>
    ''' Filled by ImportText during an import: bolSmartArt is set when a SmartArt shape is skipped,
    ''' and smartArtSlides builds the list of those slides that ImportDocument shows at the end.
    ''' Neither is reset in this form, so a second import from the same form instance appends to the
    ''' earlier list.
    ''' </summary>
    Dim bolSmartArt As Boolean = False
    Dim smartArtSlides As String = Nothing

    ''' <summary>
    ''' Shared fields keep their values across instances of this form. ImportSW selects import
    ''' instead of export, and existingDoc, once set and not rejected, is opened on later imports
    ''' without showing the file picker.
    ''' </summary>
    Public Shared ImportSW As Boolean = False
    ''' <summary>
    ''' bErr reports a failed or cancelled import back to OK_Button_Click. ImportDocument sets it on
    ''' a cancelled picker, a rejected document or an exception, clears it just before the slide
    ''' loop, and ImportText sets it again on an unexpected error.
    ''' </summary>
    Public Shared bErr As Boolean = False
    Public Shared existingDoc As String = Nothing
    Private Shared iCounter As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Every failing statement in this handler is skipped and execution continues with the next
        ' one, so later steps can run on objects that were never assigned. A failure to start Word
        ' or add the export document stops the run with its message.
        On Error Resume Next

        ' An empty presentation is refused before Word is touched.
        If mPP.Slides.Count = 0 Then
            Beep()
            MsgText.Text = ResourceStrings.Error_NothingToExtract
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If

        Dim curSlide As PowerPoint.Slide
        Dim sldRange As PowerPoint.SlideRange

        'create selected slide range object
        If Button_All.Checked Then
            ' All mode takes every slide; otherwise the slides selected in the active window are
            ' used.
            sldRange = mPP.Slides.Range
        Else
            sldRange = appPP.ActiveWindow.Selection.SlideRange
        End If

        If sldRange.Count = 0 Then
            Beep()
            MsgText.Text = ResourceStrings.Error_NothingSelected
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If

        MsgText.Text = ResourceStrings.cMsg_Product_Word
        MsgText.ForeColor = Color.Blue
        Me.Refresh()

        ' Import skips creating the Word document and the Save As dialog, and joins the export
        ' path at ReportSuccess only when no error was flagged.
        If ImportSW Then
            ImportDocument(sldRange)
            If bErr Then
                Beep()
                Exit Sub
            Else
                GoTo ReportSuccess
            End If
        End If

        ' Attaches to Word if a WinWord process exists, otherwise starts a new instance; either
        ' way Word is made visible so the user can see the document and save it.
        If Process.GetProcessesByName("WinWord").Count > 0 Then
            appWD = Marshal.GetActiveObject("Word.Application")
            appWD.Visible = True
        Else
            appWD = New Word.Application
            appWD.Visible = True
        End If

        mDoc = appWD.Documents.Add  'blank document

        mDoc.Activate()
        If Err.Number <> 0 Then
            Beep()
            MsgText.Text = ResourceStrings.cMsg_ActionFailed & " " & Err.Description
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If

        'screen margins
        mDoc.PageSetup.LeftMargin = appWD.InchesToPoints(0.5)
        mDoc.PageSetup.RightMargin = appWD.InchesToPoints(0.5)

        'Include Footer: Current page
        wRange = mDoc.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range
        wRange.Font.Bold = True
        wRange.ParagraphFormat.TabStops.ClearAll()
        wRange.ParagraphFormat.TabStops.Add(appWD.InchesToPoints(7.19), Word.WdTabAlignment.wdAlignTabRight, Word.WdTabLeader.wdTabLeaderSpaces)
        wRange.Collapse(Word.WdCollapseDirection.wdCollapseStart)
        wRange.Fields.Add(wRange, Word.WdFieldType.wdFieldPage)    'begin fields
        wRange.Collapse(Word.WdCollapseDirection.wdCollapseStart)
        wRange.Text = vbTab
        'heading: original file name
        wRange = mDoc.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range
        wRange.Font.Bold = True
        wRange.ParagraphFormat.TabStops.ClearAll()
        wRange.ParagraphFormat.TabStops.Add(appWD.InchesToPoints(7.19), Word.WdTabAlignment.wdAlignTabRight, Word.WdTabLeader.wdTabLeaderSpaces)
        ' The header uses the same backwards build: the label, a colon, a tab and the presentation
        ' name are written, then the picture is inserted before them at the start. The image is
        ' read from the Images folder under ThisAddin.zPfMstr; if loading it fails, Resume Next
        ' passes over the error and the header has no picture.
        wRange.Collapse(Word.WdCollapseDirection.wdCollapseStart)
        wRange.Text = ResourceStrings.cMsg_product_SGPro & ":" & vbTab & mPP.Name
        wRange.Collapse(Word.WdCollapseDirection.wdCollapseStart)
        wRange.InlineShapes.AddPicture(ThisAddin.zPfMstr & "\Images\Selledor__Micro2.jpg")

        ' In a fresh document the selection sits at the start of the body, so the first slide
        ' table is placed there.
        wRange = appWD.Selection.Range

        Me.Refresh()

        If Button_Selective.Checked Then
            ' Tags the chosen slides so that the loop below can walk mPP.Slides in presentation
            ' order and still pick only those slides.
            tagSlides(sldRange)
        End If

        ' The view is put back to normal at ReportSuccess, which both export and import reach, and
        ' when Save As is cancelled.
        appPP.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewSlide

        ' Each tagged slide loses its tag as it is exported, so no marks remain on the exported
        ' slides afterwards.
        For Each curSlide In mPP.Slides
            If Button_All.Checked Then
                CreateSlideNumberTable(curSlide)
            Else
                If curSlide.Tags("myProp") = "myVal" Then
                    curSlide.Tags.Delete("myProp")
                    CreateSlideNumberTable(curSlide)
                End If
            End If
        Next

        appWD.Activate()

        'Display the Save As dialog; User is responsible for saving file where desired
        Dim sFile As String
        ' The suggested name is the presentation's file name without its extension, placed in the
        ' presentation's folder.
        sFile = System.IO.Path.GetFileNameWithoutExtension(mPP.FullName)

        ' The body always reaches Exit Do, so the dialog is shown only once. The form is hidden
        ' while the dialog is open and shown again on either outcome.
        Do
            Me.Hide()
            With appWD.FileDialog(MSO.MsoFileDialogType.msoFileDialogSaveAs)
                .Title = ResourceStrings.frmSlideTranslation_SaveDoc
                .InitialFileName = mPP.Path & "\" & sFile
                ' Show returns 0 when the user cancels. The document stays open in Word unsaved,
                ' and OK stays enabled so the user can try again.
                If .Show() = 0 Then
                    MsgText.Text = ResourceStrings.frmTranslate_DocCancel
                    MsgText.ForeColor = Color.Red
                    Beep() 'provide audible warning
                    appPP.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal
                    Me.Show()
                    Exit Sub
                End If
                'save the document
                .Execute()
            End With
            Exit Do
        Loop
        Me.Show()

' Reached by a finished export and by an import that did not flag bErr. OK is disabled so the same
' run cannot be repeated from this form.
ReportSuccess:
        appPP.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal     'set the view type back to normal

        OK_Button.Enabled = False
        Cancel_Button.Text = ResourceStrings.cMsg_Close    'change the text of the close button
        Cancel_Button.Focus()   'shift focus from Import button to Close button

        MsgText.Text = ResourceStrings.cMsg_ActionSuccessful
        MsgText.ForeColor = Color.Blue
        Beep() 'provide audible warning when import is completed
        Me.Refresh()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSlideTranslation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MsgText.Text = ResourceStrings.ForHelp
    End Sub

    ''' <summary>
    ''' Sets lang as the presentation's default language and as the proofing language of every text
    ''' found on every slide: each table cell, each item of a group, or the shape's own text frame.
    ''' Resume Next lets shapes without a text frame fail quietly, and the loop moves on.
    ''' </summary>
    Private Sub TranslateDoc(lang As String)

        On Error Resume Next

        appPP.ActivePresentation.DefaultLanguageID = lang

        Dim sld As PowerPoint.Slide
        Dim shp As PowerPoint.Shape
        Dim shpg As PowerPoint.GroupShapes

        For Each sld In appPP.ActivePresentation.Slides

            For Each shp In sld.Shapes

                If shp.HasTable Then
                    For Row = 1 To shp.Table.Rows.Count
                        For Col = 1 To shp.Table.Columns.Count
                            shp.Table.Cell(Row, Col).Shape.TextFrame.TextRange.LanguageID = lang
                        Next
                    Next
                Else
                    shpg = Nothing
                    ' GroupItems fails on a shape that is not a group; the error is passed over
                    ' and shpg stays Nothing, which routes the shape to its own text frame.
                    shpg = shp.GroupItems
                    If shpg Is Nothing Then
                        shp.TextFrame.TextRange.LanguageID = lang
                    Else
                        If shp.GroupItems.Count > 0 Then
                            For shpIndex = 1 To shp.GroupItems.Count
                                shp.GroupItems(shpIndex).TextFrame.TextRange.LanguageID = lang
                            Next shpIndex
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Starts one slide's table at wRange and lets CopyTable fill it. The inserted paragraph gives
    ''' the table a paragraph of its own. The table starts as one row of two columns fixed at 2 and
    ''' 5.3 inches, with autofit off so long text wraps instead of widening the table. For slide 3,
    ''' row 1 reads the slide label and 3 in cell 1 and the button label in cell 2.
    ''' </summary>
    Private Sub CreateSlideNumberTable(slide As PowerPoint.Slide)
        MsgText.Text = ResourceStrings.sldText & " " & slide.SlideNumber.ToString
        Me.Refresh()
        wRange.InsertParagraphBefore()
        wRange.Tables.Add(wRange, 1, 2)

        wRange.Tables(1).AllowAutoFit = False
        wRange.Tables(1).Columns.Item(1).SetWidth(appWD.InchesToPoints(2), Word.WdRulerStyle.wdAdjustNone)
        wRange.Tables(1).Columns.Item(2).SetWidth(appWD.InchesToPoints(5.3), Word.WdRulerStyle.wdAdjustNone)

        'Populate the table
        wRange = wRange.Tables(1).Rows(1).Range
        wRange.Rows(1).Cells(1).Range.Text = ResourceStrings.sldText & " " & slide.SlideNumber.ToString
        wRange.Rows(1).Cells(2).Range.Text = ResourceStrings.rLbl_ExtOthr_Button
        wRange.Collapse(Word.WdCollapseDirection.wdCollapseStart)

        CopyTable(slide)
    End Sub

    ''' <summary>Adds a row (name, text) per text shape, non-empty table cell and SmartArt node, and
    ''' with CheckBox1 one for the notes, as ImportText reads them; wRange then follows the table.</summary>
    Private Sub CopyTable(slide As PowerPoint.Slide)
        ' Rows are added in shape order, and within a table shape row by row then column by
        ' column; ImportText advances its row pointer in the same order. A shape's name repeats
        ' for every cell or node it contributes. For example, a 2x2 table named T with cells a, b,
        ' (empty), d adds three rows: T|a, T|b, T|d.
        Dim t As Word.Table = wRange.Tables(1)

        For Each shp As PowerPoint.Shape In slide.Shapes

            ' The date and slide number placeholders are left out, as ImportText leaves them.
            If shp.Type = MSO.MsoShapeType.msoPlaceholder AndAlso
              (shp.PlaceholderFormat.Type = PowerPoint.PpPlaceholderType.ppPlaceholderDate OrElse
               shp.PlaceholderFormat.Type = PowerPoint.PpPlaceholderType.ppPlaceholderSlideNumber) Then
                Continue For
            End If

            If shp.HasTextFrame = MSO.MsoTriState.msoTrue Then
                If shp.TextFrame.HasText = MSO.MsoTriState.msoTrue Then
                    AddRow(t, shp.Name, shp.TextFrame.TextRange.Text)
                End If

            ElseIf shp.Type = MSO.MsoShapeType.msoTable OrElse shp.HasTable = MSO.MsoTriState.msoTrue Then
                For r = 1 To shp.Table.Rows.Count
                    For c = 1 To shp.Table.Columns.Count
                        If shp.Table.Cell(r, c).Shape.TextFrame.HasText Then
                            AddRow(t, shp.Name, shp.Table.Cell(r, c).Shape.TextFrame.TextRange.Text)
                        End If
                    Next c
                Next r

            ElseIf shp.Type = MSO.MsoShapeType.msoSmartArt OrElse (shp.Type = MSO.MsoShapeType.msoPlaceholder AndAlso shp.PlaceholderFormat.ContainedType = MSO.MsoShapeType.msoSmartArt) Then
                For Each n As PowerPoint.Shape In shp.GroupItems
                    If n.HasTextFrame = MSO.MsoTriState.msoTrue Then
                        If n.TextFrame.HasText = MSO.MsoTriState.msoTrue Then
                            AddRow(t, shp.Name, n.TextFrame.TextRange.Text)
                        End If
                    End If
                Next
            End If
        Next

        If CheckBox1.Checked Then
            ' The second placeholder on the notes page is taken as the notes text. Its row is
            ' labelled with the sldNotes resource so ImportText can find it.
            If slide.NotesPage.Shapes.Placeholders(2).TextFrame.HasText Then
                AddRow(t, ResourceStrings.sldNotes, slide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text)
            End If
        End If

        ' Moving past the table and adding a paragraph keeps the next slide's table separate from
        ' this one.
        wRange = t.Range
        wRange.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
        wRange.InsertParagraphAfter()
        wRange.Collapse(Word.WdCollapseDirection.wdCollapseEnd)
    End Sub

    ''' <summary>Adds a row at the end of the table: the name in cell 1, the text in cell 2.</summary>
    Private Sub AddRow(t As Word.Table, name As String, text As String)
        ' Rows.Add appends below the last row, so the new row is at Rows.Count and has the table's
        ' two columns.
        t.Rows.Add()
        t.Rows(t.Rows.Count).Cells(1).Range.Text = name
        t.Rows(t.Rows.Count).Cells(2).Range.Text = text
    End Sub


    ''' <summary>
    ''' Fills mDoc2 with machine translations of mDoc. For every table j and every row from 2 on,
    ''' the source cell 2 text is sent to the Google Translate mobile page in a visible Internet
    ''' Explorer window, and the result is written into the same cell of mDoc2's table j. Row 1
    ''' holds the slide header and is not translated. Any error ends the whole run with one message,
    ''' and the browser is closed after both success and error.
    ''' </summary>
    Private Sub TranslateText()

        Dim browser As Object
        Dim url As String
        Dim strOut() As String
        Dim strSplit() As String
        Dim i, j As Integer
        Dim s As String = Nothing

        Dim t1 As Word.Table = Nothing
        Dim t2 As Word.Table = Nothing

        browser = CreateObject("internetexplorer.application")
        browser.Visible = True

        On Error GoTo myErrHand

        For j = 1 To mDoc.Tables.Count

            t1 = mDoc.Tables.Item(j)
            t2 = mDoc2.Tables.Item(j)

            For i = 2 To t1.Rows.Count
                wRange = t1.Rows.Item(i).Cells.Item(2).Range

                ' Dropping the trailing end-of-cell mark gives the bare cell text to send, and on
                ' the target side makes the write replace only the content, so the cell keeps its
                ' mark.
                If Asc(wRange.Characters.Last.Text) = 13 Then
                    wRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                End If

                wRange2 = t2.Rows.Item(i).Cells.Item(2).Range

                If Asc(wRange2.Characters.Last.Text) = 13 Then
                    wRange2.MoveEnd(Word.WdUnits.wdCharacter, -1)
                End If

                url = "http://translate.google.com/m?hl=en&sl=auto&ie=UTF-8&prev=_m&q=" & Uri.EscapeDataString(wRange.Text)

                browser.navigate(url)

                ' Busy-waits until the page reports ReadyState 4, which means complete.
                Do Until browser.ReadyState = 4
                Loop

                ' The result is pulled from the raw HTML. Every piece containing dir=ltr>
                ' contributes the text between its first dir=ltr> and the next <, and the pieces
                ' are joined with spaces. For example, a piece ending in dir=ltr>Hola mundo</div>
                ' yields Hola mundo.
                strOut = Split(browser.Document.documentElement.innerHTML, "<BODY>")

                For k As Integer = 0 To UBound(strOut)
                    If InStr(1, strOut(k), "dir=ltr>", vbTextCompare) > 0 Then
                        strSplit = Split(strOut(k), "dir=ltr>")
                        s = s & " " & Split(strSplit(1), "<")(0)
                    End If
                Next

                s = Trim(s)

                wRange2.Text = s
                ' s, strOut and strSplit are reset so the next row starts empty; otherwise s would
                ' carry the previous translation into the next cell.
                s = Nothing
                strOut = Nothing
                strSplit = Nothing

            Next i

        Next j

' Normal completion also falls through to this label with Err.Number 0, so the message appears
' only for a real error, and the browser is then quit in both cases.
myErrHand:
        If Err.Number <> 0 Then
            MsgBox(ResourceStrings.cMsg_ActionFailed & vbCrLf & Err.Description, vbExclamation, ThisAddin.ProductName)
            Err.Clear()
        End If

        On Error Resume Next

        browser.Quit()

    End Sub


    ''' <summary>
    ''' Quits every Shell window whose program path contains iexplore.exe. This covers windows left
    ''' open by TranslateText as well as any other Internet Explorer windows the user has open.
    ''' </summary>
    Public Function Close_IE() As Boolean
        Dim IE As Object
        Dim shellApp As New Shell32.Shell
        Dim colWindows As Object = shellApp.Windows
        For Each IE In colWindows
            If InStr(1, IE.FullName, "iexplore.exe") > 0 Then
                IE.Quit()
            End If
        Next IE
        colWindows = Nothing
    End Function

    ''' <summary>
    ''' Removes myProp from every slide, then marks the slides of o, so only this run's selection
    ''' carries the tag; the export and import loops read the tag and remove it.
    ''' </summary>
    Private Sub tagSlides(o As PowerPoint.SlideRange)
        Dim i As Integer = 0

        'Clear all previous tags
        For i = 1 To mPP.Slides.Count
            mPP.Slides(i).Tags.Delete("myProp")
        Next i

        For i = 1 To o.Count
            o(i).Tags.Add("myProp", "myVal")
            ' When the product is unlicensed, the loop stops after tagging the sixth slide and
            ' shows the demo message, so at most six slides are processed. For example, with ten
            ' slides selected, slides 1 to 6 are tagged.
            If Not ThisAddin.ProductIsLicensed AndAlso i > 5 Then
                MessageBox.Show(ResourceStrings.cMsg_DemoResponse2, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Attaches to or starts Word and opens the import document, showing the picker only when
    ''' existingDoc is not yet set. It rejects a document with no tables, then runs ImportText on
    ''' every slide or only on the tagged ones. Any exception is reported and sets bErr, which
    ''' OK_Button_Click reads on return.
    ''' </summary>
    Private Sub ImportDocument(ByRef sSlideRange As PowerPoint.SlideRange)

        Dim slide As PowerPoint.Slide

        Try
            If Process.GetProcessesByName("WinWord").Count > 0 Then
                appWD = Marshal.GetActiveObject("Word.Application")
                appWD.Visible = True
                Dim frm As New frmWordExists
                frm.ShowDialog()
                ' The flag is read after frmWordExists closes; if it is set, the import ends here.
                If bErr Then
                    MsgText.Text = ResourceStrings.cMsg_ActionFailed
                    Exit Sub
                End If
            Else
                appWD = New Word.Application
                appWD.Visible = True
            End If

            ' A remembered path skips the picker; the chosen file is kept in the shared
            ' existingDoc for later imports.
            If existingDoc = Nothing Then
                With appWD.FileDialog(MSO.MsoFileDialogType.msoFileDialogFilePicker)
                    .InitialFileName = 5
                    .AllowMultiSelect = False
                    .Filters.Add(ResourceStrings.frmSlideTranslation_Files, "*.doc; *.docx", 1)
                    ' Cancelling the picker sets bErr so OK_Button_Click stops without reporting
                    ' success.
                    If .Show() = 0 Then
                        bErr = True
                        Exit Sub
                    End If
                    existingDoc = .SelectedItems.Item(1)
                End With
            End If

            appWD.Documents.Open(existingDoc)
            ' Documents.Open makes the opened file the active document, so ActiveDocument refers
            ' to it.
            mDoc = appWD.ActiveDocument

            ' A document without tables cannot hold any slide tables, so it is rejected before any
            ' slide is changed, and forgotten so the next import offers the picker again.
            If mDoc.Tables.Count = 0 Then
                bErr = True
                existingDoc = Nothing
                MessageBox.Show(ResourceStrings.frmSlideTranslation_InvalidDoc, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MsgText.Text = ResourceStrings.cMsg_ActionFailed
                Me.Refresh()
                Exit Sub
            End If

            If Button_Selective.Checked Then
                tagSlides(sSlideRange)
            End If

            ' Cleared here so that the result reflects only the slide loop. If ImportText fails on
            ' one slide it sets bErr again, but the loop still continues with the next slide.
            bErr = False

            For Each slide In mPP.Slides
                MsgText.Text = ResourceStrings.sldText & " " & slide.SlideNumber
                If Button_All.Checked Then
                    ImportText(slide)
                Else
                    If slide.Tags("myProp") = "myVal" Then
                        slide.Tags.Delete("myProp")
                        ImportText(slide)
                    End If
                End If
            Next

            ' The SmartArt shapes skipped under version 14.0 are reported once, after all slides
            ' have been processed.
            If bolSmartArt Then
                MessageBox.Show(ResourceStrings.frmSlideLanguage_SmartArt & vbCrLf & smartArtSlides, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ResourceStrings.cMsg_ActionFailed & vbCrLf & ex.Message, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Err.Clear()
            bErr = True
        End Try

    End Sub

    ''' <summary>
    ''' Writes one slide's text back from mDoc. It finds the table whose first cell reads the slide
    ''' label and number, then for each shape looks up rows whose first cell equals the shape's name
    ''' and copies cell 2 into the shape. A table with only its header row means there is nothing to
    ''' import; no matching table produces a message. Unexpected errors go to myErrHand, which
    ''' reports them and sets bErr.
    ''' </summary>
    Private Sub ImportText(ByRef sld As PowerPoint.Slide)

        Dim slideHasItems As Boolean = False

        Dim oshape As PowerPoint.Shape

        Dim oTable As Word.Table = Nothing
        Dim oRange As Word.Range = Nothing
        Dim rowIndex As Integer
        Dim paraIndex As Integer

        Dim shpg As PowerPoint.GroupShapes

        On Error GoTo myErrHand

        ' Tables are matched by exact text after the end-of-cell mark is dropped, and the first
        ' match wins. If the header cell is edited or the slide number has changed since export,
        ' the slide's table is not found.
        For Each oTable In mDoc.Tables
            oRange = oTable.Rows(1).Cells(1).Range
            If Asc(oRange.Characters.Last.Text) = 13 Then
                oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
            End If
            If oRange.Text = ResourceStrings.sldText & " " & sld.SlideNumber.ToString Then

                If oTable.Rows.Count = 1 Then
                    Exit Sub
                Else
                    oRange = oTable.Range
                    slideHasItems = True
                    Exit For
                End If
            End If
        Next

        If slideHasItems = False Then
            MessageBox.Show(ResourceStrings.frmSlideTranslation_Missing & " " & sld.SlideNumber.ToString, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' oRange holds the whole matched table at this point, so Tables(1) returns that table.
        oTable = oRange.Tables(1)

        For Each oshape In sld.Shapes

            'AVOID DATE & SLIDENUMBER
            If oshape.Type = MSO.MsoShapeType.msoPlaceholder Then
                If oshape.PlaceholderFormat.Type = PowerPoint.PpPlaceholderType.ppPlaceholderDate Or oshape.PlaceholderFormat.Type = PowerPoint.PpPlaceholderType.ppPlaceholderSlideNumber Then
                    Continue For
                End If
            End If


            'shapes that contain text: placeholders, text boxes, shapes, etc
            If oshape.HasTextFrame = MSO.MsoTriState.msoTrue Then
                If oshape.TextFrame.HasText = MSO.MsoTriState.msoTrue Then
                    'find corresponding shape row in the table
                    For rowIndex = 2 To oTable.Rows.Count
                        oRange = oTable.Rows(rowIndex).Cells(1).Range
                        If Asc(oRange.Characters.Last.Text) = 13 Then
                            oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                        End If
                        If oRange.Text = oshape.Name Then
                            oRange = oTable.Rows(rowIndex).Cells(2).Range
                            If Asc(oRange.Characters.Last.Text) = 13 Then
                                oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                            End If
                            Dim oRange_Paragraph As Word.Range
                            For paraIndex = 1 To oRange.Paragraphs.Count
                                oRange_Paragraph = oRange.Paragraphs.Item(paraIndex).Range
                                If Asc(oRange_Paragraph.Characters.Last.Text) = 13 Then
                                    oRange_Paragraph.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                End If
                                ' Each Word paragraph is written to the shape paragraph at the
                                ' same index. A carriage return follows it unless it is the last
                                ' Word paragraph and the shape text at that point did not already
                                ' end with one.
                                oshape.TextFrame.TextRange.Paragraphs(paraIndex, -1).Text = oRange_Paragraph.Text & If(paraIndex < oRange.Paragraphs.Count OrElse oshape.TextFrame.TextRange.Paragraphs(paraIndex, -1).Text.EndsWith(vbCr), vbCr, "")
                            Next paraIndex
                            Exit For
                        End If
                    Next
                End If


            ElseIf oshape.Type = MSO.MsoShapeType.msoTable OrElse oshape.HasTable = MSO.MsoTriState.msoTrue Then
                ' rowIndex carries over between cells, so each non-empty cell takes the next row
                ' with this shape's name, in the same row-then-column order CopyTable wrote. After
                ' a match, rowIndex moves one past it, so no row is used twice. For example, cells
                ' a, b, d stored in rows 4, 5, 6 are matched in turn because the search resumes at
                ' 5, then at 6.
                rowIndex = 2
                For r = 1 To oshape.Table.Rows.Count
                    For c = 1 To oshape.Table.Columns.Count
                        If oshape.Table.Cell(r, c).Shape.TextFrame.HasText Then
                            For rowIndex = rowIndex To oTable.Rows.Count
                                oRange = oTable.Rows(rowIndex).Cells(1).Range
                                If Asc(oRange.Characters.Last.Text) = 13 Then
                                    oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                End If
                                If oRange.Text = oshape.Name Then
                                    oRange = oTable.Rows(rowIndex).Cells(2).Range
                                    If Asc(oRange.Characters.Last.Text) = 13 Then
                                        oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                    End If
                                    Dim oRange_Paragraph As Word.Range
                                    For paraIndex = 1 To oRange.Paragraphs.Count
                                        oRange_Paragraph = oRange.Paragraphs.Item(paraIndex).Range
                                        If Asc(oRange_Paragraph.Characters.Last.Text) = 13 Then
                                            oRange_Paragraph.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                        End If
                                        oshape.Table.Cell(r, c).Shape.TextFrame.TextRange.Paragraphs(paraIndex, -1).Text = oRange_Paragraph.Text & If(paraIndex < oRange.Paragraphs.Count OrElse oshape.Table.Cell(r, c).Shape.TextFrame.TextRange.Paragraphs(paraIndex, -1).Text.EndsWith(vbCr), vbCr, "")
                                    Next paraIndex
                                    rowIndex += 1
                                    Exit For
                                End If
                            Next rowIndex
                        End If
                    Next c
                Next r

            Else

                'SMARTART NOT NESTED WITHIN PLACEHOLDER
                If oshape.Type = MSO.MsoShapeType.msoSmartArt Then
                    ' Under PowerPoint version 14.0, SmartArt text is not imported. The slide
                    ' number is added to smartArtSlides, with the first entry also carrying the
                    ' slide label and later ones separated by tabs, and the shape is skipped.
                    If appPP.Version = "14.0" Then

                        ' SMARTART CORRECTION - ALERT USER
                        If Not bolSmartArt Then
                            smartArtSlides = ResourceStrings.sldText & " " & sld.SlideNumber.ToString()
                        Else
                            smartArtSlides = smartArtSlides & vbTab & sld.SlideNumber.ToString()
                        End If
                        bolSmartArt = True
                        Continue For
                    Else

                        ' Resume Next covers nodes whose text cannot be read. The Copy call acts
                        ' as a probe: a node that fails it is skipped and its error cleared.
                        On Error Resume Next

                        shpg = oshape.GroupItems
                        If shpg.Count > 0 Then
                            rowIndex = 2
                            For i = 1 To shpg.Count
                                If shpg.Item(i).TextFrame.HasText Then
                                    shpg.Item(i).TextFrame.TextRange.Copy()
                                    If Err.Number <> 0 Then
                                        Err.Clear()
                                    Else

                                        For rowIndex = rowIndex To oTable.Rows.Count
                                            oRange = oTable.Rows(rowIndex).Cells(1).Range
                                            If Asc(oRange.Characters.Last.Text) = 13 Then
                                                oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                            End If
                                            If oRange.Text = oshape.Name Then

                                                oRange = oTable.Rows(rowIndex).Cells(2).Range

                                                If Asc(oRange.Characters.Last.Text) = 13 Then
                                                    oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                                End If

                                                ' The cell text goes to the node through the
                                                ' clipboard; Paste replaces the node's text range
                                                ' with what Word copied.
                                                oRange.Copy()
                                                shpg.Item(i).TextFrame.TextRange.Paste()

                                                rowIndex += 1

                                                Exit For
                                            End If
                                        Next rowIndex
                                    End If
                                End If
                            Next i
                        End If

                    End If

                Else

                    ' SmartArt inside a placeholder follows the same row matching, but each node
                    ' is written paragraph by paragraph instead of through the clipboard.
                    If oshape.Type = MSO.MsoShapeType.msoPlaceholder Then
                        If oshape.PlaceholderFormat.ContainedType = MSO.MsoShapeType.msoSmartArt Then

                            If appPP.Version = "14.0" Then

                                ' SMARTART CORRECTION - ALERT USER
                                If Not bolSmartArt Then
                                    smartArtSlides = ResourceStrings.sldText & " " & sld.SlideNumber.ToString()
                                Else
                                    smartArtSlides = smartArtSlides & vbTab & sld.SlideNumber.ToString()
                                End If
                                bolSmartArt = True
                                Continue For
                            Else

                                On Error Resume Next

                                shpg = oshape.GroupItems

                                If shpg.Count > 0 Then
                                    rowIndex = 2
                                    For i = 1 To shpg.Count
                                        If shpg.Item(i).TextFrame.HasText Then
                                            shpg.Item(i).TextFrame.TextRange.Copy()
                                            If Err.Number <> 0 Then
                                                Err.Clear()
                                            Else

                                                For rowIndex = rowIndex To oTable.Rows.Count
                                                    oRange = oTable.Rows(rowIndex).Cells(1).Range

                                                    If Asc(oRange.Characters.Last.Text) = 13 Then
                                                        oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                                    End If

                                                    If oRange.Text = oshape.Name Then

                                                        oRange = oTable.Rows(rowIndex).Cells(2).Range

                                                        If Asc(oRange.Characters.Last.Text) = 13 Then
                                                            oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                                        End If

                                                        Dim oRange_Paragraph As Word.Range
                                                        For paraIndex = 1 To oRange.Paragraphs.Count

                                                            oRange_Paragraph = oRange.Paragraphs.Item(paraIndex).Range

                                                            If Asc(oRange_Paragraph.Characters.Last.Text) = 13 Then
                                                                oRange_Paragraph.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                                            End If

                                                            'Set Paragraph by paragraph
                                                            shpg.Item(i).TextFrame.TextRange.Paragraphs(paraIndex, -1).Text = oRange_Paragraph.Text & If(paraIndex < oRange.Paragraphs.Count OrElse shpg.Item(i).TextFrame.TextRange.Paragraphs(paraIndex, -1).Text.EndsWith(vbCr), vbCr, "")
                                                        Next

                                                        rowIndex += 1
                                                        Exit For
                                                    End If
                                                Next rowIndex

                                            End If
                                        End If
                                    Next i
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Restores the error handler for the next shape, because the SmartArt branches
            ' switched to Resume Next.
            On Error GoTo myErrHand

        Next oshape

        ' Notes import runs under Resume Next until the end, so a failing step is passed over.
        If CheckBox1.Checked = True Then

            'IMPORT SLIDE NOTES
            On Error Resume Next

            'IF NOTES PLACEHOLDER CONTAINS TEXT, THEN REPLACE
            If sld.NotesPage.Shapes.Placeholders(2).TextFrame.HasText Then
                For rowIndex = 2 To oTable.Rows.Count
                    If oTable.Rows(rowIndex).Cells(1).Range.Text.StartsWith(ResourceStrings.sldNotes + vbCr) Then
                        oRange = oTable.Rows(rowIndex).Cells(2).Range
                        If Asc(oRange.Characters.Last.Text) = 13 Then
                            oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                        End If
                        oRange.Copy()
                        If sld.NotesPage.Shapes.Placeholders(2).TextFrame.HasText Then
                            sld.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Delete()
                            sld.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Paste()
                            If Err.Number <> 0 Then Err.Clear()
                        End If
                    End If
                Next rowIndex
            End If

            'FIND TEXTBOX IN NOTES SLIDE
            For Each oshape In sld.NotesPage.Shapes
                If oshape.Type = MSO.MsoShapeType.msoTextBox Then
                    If oshape.HasTextFrame Then
                        'FIND CORRESPONDING SHAPE ROW IN THE TABLE
                        For rowIndex = 2 To oTable.Rows.Count
                            If oTable.Rows(rowIndex).Cells(1).Range.Text.StartsWith(oshape.Name + vbCr) Then
                                oRange = oTable.Rows(rowIndex).Cells(2).Range
                                If Asc(oRange.Characters.Last.Text) = 13 Then
                                    oRange.MoveEnd(Word.WdUnits.wdCharacter, -1)
                                End If
                                oRange.Copy()
                                oshape.TextFrame.TextRange.Delete()
                                oshape.TextFrame.TextRange.Paste()
                                If Err.Number <> 0 Then Err.Clear()
                            End If
                        Next rowIndex
                    End If
                End If
            Next
        End If
        Exit Sub

myErrHand:
        MessageBox.Show(ResourceStrings.cMsg_ActionFailed & vbCrLf & Err.Description, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Err.Clear()

        bErr = True
        Exit Sub

    End Sub


    ''' <summary>
    ''' Opens the help window non-modally, titled with the section and button labels.
    ''' </summary>
    Private Sub frmSlideTranslationHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        Dim frm As New frmHelp

        frm.Text = ResourceStrings.rLbl_Group5 & ": " & ResourceStrings.rLbl_ExtOthr_Button

        frm.RichTextBox1.Text = ResourceStrings.FrmSlideTranslation_Help
        frm.Show()
    End Sub


End Class
