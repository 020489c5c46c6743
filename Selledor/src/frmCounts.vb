' Gathers statistics about the active PowerPoint presentation when the form loads and shows them
' in the form's labels. The load handler walks every slide and then every shape on it. It keeps
' local counters for comments, notes, charts, media, pictures, SmartArt, tables, text-bearing
' shapes and words, so each load recounts from scratch. Shapes whose names begin with the date or
' slide-number placeholder prefixes are left out of all shape counts. The other two handlers close
' the dialog and open a separate help window.
Imports Microsoft.Office.Interop.PowerPoint
Imports Resources

Public Class frmCounts
  'Version 10.0
  Dim ppt As Microsoft.Office.Interop.PowerPoint.Application = Globals.ThisAddin.Application

  Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
    ' Sets the result to OK before closing, so a caller reading DialogResult sees OK when this
    ' button is used.
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub frmCounts_Load(sender As Object, e As EventArgs) Handles Me.Load
    ' With Resume Next, a COM call that throws, such as one on a shape lacking a table or text
    ' frame, is skipped and the loop carries on, so a failing shape adds less to the counts
    ' instead of aborting the form.
    On Error Resume Next

    Me.MsgText.Text = ResourceStrings.ForHelp

    Dim oPres As Presentation
    ' Reads the presentation active in the host PowerPoint instance, so the figures describe
    ' whichever deck is active when the form loads.
    oPres = ppt.ActivePresentation

    Dim oSlide As Slide
    Dim oShape As Shape

    ':::::Statistics
    Dim NumMediaFiles As Long
    Dim NumPhotos As Long
    Dim NumSmartArt As Long
    Dim NumTables As Long

    Dim NumCharts As Long
    Dim NumComments As Long
    Dim NumTextboxes As Long

    ' Each counter grows by one per qualifying hit, not by the size of the item found.
    NumMediaFiles = 0
    NumPhotos = 0
    NumComments = 0
    NumSmartArt = 0
    NumTables = 0
    NumCharts = 0
    NumTextboxes = 0

    'Slide Words counter
    Dim vNotesText As String = Nothing

    'For Notes Pages
    Dim iNotesWords As Long
    Dim iNotesSlides As Long

    'For Slide depth
    Dim iSlideWords As Long
    Dim iTotalWords As Long

    Dim GroupedShapes As GroupShapes = Nothing

    iSlideWords = 0
    iTotalWords = 0
    Dim iSlides As Integer = 0
    ' iRows and iCols index table cells; iRows is also reused to index SmartArt group items
    ' further down.
    Dim iCols As Integer = 0
    Dim iRows As Integer = 0

    For Each oSlide In oPres.Slides
      iSlides += 1
      ' Guard flags so a kind already seen is not counted again until they are cleared at the end
      ' of the shape's pass.
      Dim hasMediaInSlide As Boolean = False
      Dim hasPhotoInSlide As Boolean = False
      Dim hasSmartArtInSlide As Boolean = False
      Dim hasTableInSlide As Boolean = False
      Dim hasChartInSlide As Boolean = False
      Dim hasTextInSlide As Boolean = False

      ':::::Statistics Slide Level
      NumComments += oSlide.Comments.Count

      ' iNotesSlides counts slides whose notes hold text; the second placeholder of the notes page is
      ' read as the notes body.
      If oSlide.HasNotesPage Then
        If oSlide.NotesPage.Shapes.Placeholders(2).TextFrame.HasText Then
          vNotesText = Nothing
          vNotesText = oSlide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text
          If Len(vNotesText) > 0 Then
            iNotesSlides += 1
            ' The same Words count goes to both the notes words and the grand total, so notes of
            ' 30 words add 30 to each.
            iNotesWords += oSlide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Words().Count

            iTotalWords += oSlide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Words().Count
          End If
        End If
      End If

      For Each oShape In oSlide.Shapes
        ' Footer placeholders are recognised only by name prefix from the resource strings, so a
        ' renamed date or slide-number shape is counted like any other shape.
        If oShape.Name.StartsWith(ResourceStrings.ppt_DatePlaceholder) Or
           oShape.Name.StartsWith(ResourceStrings.ppt_SlideNbrPlaceholder) Then
          'ignore
          'we would need to modify this is the
          'AddAllText_Call() changes
        Else

          If hasChartInSlide = False Then 'If a chart has already been counted, then skip to the next check.
            ' Two chart cases: a placeholder whose contained type is chart and which also reports
            ' HasChart, or a free-standing chart shape.
            If oShape.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
              If oShape.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoChart Then 'Handles Content Placeholders (native charts),
                If oShape.HasChart Then
                  hasChartInSlide = True
                  NumCharts += 1
                End If
              End If
            ElseIf oShape.Type = Microsoft.Office.Core.MsoShapeType.msoChart Then
              hasChartInSlide = True
              NumCharts += 1
            End If
          End If

          If hasMediaInSlide = False Then
            ' Media counts for a media shape or for a placeholder whose contained type is media.
            If oShape.Type = Microsoft.Office.Core.MsoShapeType.msoMedia Then
              hasMediaInSlide = True
              NumMediaFiles += 1
            ElseIf oShape.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
              If oShape.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoMedia OrElse
                  oShape.Type = Microsoft.Office.Core.MsoShapeType.msoMedia Then
                hasMediaInSlide = True
                NumMediaFiles += 1
              End If
            End If
          End If

          If hasPhotoInSlide = False Then
            If oShape.Type = Microsoft.Office.Core.MsoShapeType.msoPicture OrElse
               oShape.Type = Microsoft.Office.Core.MsoShapeType.msoLinkedPicture Then
              hasPhotoInSlide = True
              NumPhotos += 1
            End If
            ' Placeholders holding a picture count as a photo only when they report no text frame.
            If oShape.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
              If oShape.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoPicture OrElse
                oShape.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoLinkedPicture Then
                If oShape.HasTextFrame = Microsoft.Office.Core.MsoTriState.msoFalse Then
                  hasPhotoInSlide = True
                  NumPhotos += 1
                End If
              End If
            End If
          End If

          If hasSmartArtInSlide = False Then
            If oShape.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
              ' SmartArt in a placeholder needs the shape to report a chart or SmartArt; the two
              ' MsoTriState values are joined with a bitwise Or, so msoTrue (-1) in either makes
              ' the test pass.
              If oShape.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoSmartArt Then
                ' bug fix for placeholders 546 - check both smartart and charts      
                If oShape.HasChart Or oShape.HasSmartArt Then
                  hasSmartArtInSlide = True
                  NumSmartArt += 1
                End If
              End If
            ElseIf oShape.Type = Microsoft.Office.Core.MsoShapeType.msoSmartArt Then
              hasSmartArtInSlide = True
              NumSmartArt += 1
            End If
          End If

          If hasTableInSlide = False Then
            ' A table is recognised by shape type, by HasTable, or, below, by a placeholder whose
            ' contained type is table.
            If oShape.Type = Microsoft.Office.Core.MsoShapeType.msoTable OrElse oShape.HasTable = Microsoft.Office.Core.MsoTriState.msoTrue Then
              hasTableInSlide = True
              NumTables += 1
            ElseIf oShape.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
              If oShape.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoTable Then
                hasTableInSlide = True
                NumTables += 1
              End If
            End If
          End If

          ' Parsed as (hasTextInSlide = False) = True, so the block runs while no text has been
          ' counted for this shape.
          If hasTextInSlide = False = True Then
            If oShape.HasTextFrame = Microsoft.Office.Core.MsoTriState.msoTrue Then
              ' A shape whose text frame holds text counts as one text item and adds its words to
              ' both the slide and total word counts.
              If oShape.TextFrame.HasText = Microsoft.Office.Core.MsoTriState.msoTrue Then
                hasTextInSlide = True
                NumTextboxes += 1
                ':::::
                'When viewing the Print thumbnail in Normal View, the counter badly inflates the count for text.
                'The count does NOT represent the text committed to the Slides, and is based
                ' on a false assumption by this developer.
                ':::::
                iSlideWords += oShape.TextFrame.TextRange.Words().Count
                ' Keeping the same count in iTotalWords makes TotalWordsCtr equal slide words plus
                ' notes words, e.g. 120 slide words and 30 notes words show 150.
                iTotalWords += oShape.TextFrame.TextRange.Words().Count
              End If
            ElseIf oShape.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
              ' Reached only when the shape has no text frame; a table placeholder's cells are
              ' scanned, and every cell with text adds one to NumTextboxes, so a table with three
              ' filled cells adds 3.
              If oShape.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoTable Then
                For iRows = 1 To oShape.Table.Rows.Count
                  For iCols = 1 To oShape.Table.Columns.Count
                    If oShape.Table.Cell(iRows, iCols).Shape.TextFrame.HasText Then
                      hasTextInSlide = True
                      NumTextboxes += 1
                      iSlideWords += oShape.Table.Cell(iRows, iCols).Shape.TextFrame.TextRange.Words().Count
                      iTotalWords += oShape.Table.Cell(iRows, iCols).Shape.TextFrame.TextRange.Words().Count
                    End If
                  Next
                Next
              End If
            Else
              ' The same per-cell scan for a table that is not a placeholder, found by type or
              ' HasTable.
              If oShape.Type = Microsoft.Office.Core.MsoShapeType.msoTable OrElse oShape.HasTable = Microsoft.Office.Core.MsoTriState.msoTrue Then
                For iRows = 1 To oShape.Table.Rows.Count
                  For iCols = 1 To oShape.Table.Columns.Count
                    If oShape.Table.Cell(iRows, iCols).Shape.TextFrame.HasText Then
                      hasTextInSlide = True
                      NumTextboxes += 1
                      iSlideWords += oShape.Table.Cell(iRows, iCols).Shape.TextFrame.TextRange.Words().Count
                      iTotalWords += oShape.Table.Cell(iRows, iCols).Shape.TextFrame.TextRange.Words().Count
                    End If
                  Next
                Next
              ElseIf oShape.Type = Microsoft.Office.Core.MsoShapeType.msoSmartArt Then
                ' SmartArt text sits in its group items; each item with text counts as one text
                ' item and adds its words, using iRows as the index.
                GroupedShapes = oShape.GroupItems
                If GroupedShapes.Count > 0 Then
                  For iRows = 1 To GroupedShapes.Count
                    If GroupedShapes(iRows).TextFrame.HasText Then
                      hasTextInSlide = True
                      NumTextboxes += 1
                      iSlideWords += GroupedShapes(iRows).TextFrame.TextRange.Words().Count
                      iTotalWords += GroupedShapes(iRows).TextFrame.TextRange.Words().Count
                    End If
                  Next
                End If
              End If
            End If

            ' Clearing every flag here, after each shape, means the next shape on the slide is
            ' tested against all categories again.
            hasChartInSlide = False
            hasPhotoInSlide = False
            hasSmartArtInSlide = False
            hasTableInSlide = False
            hasMediaInSlide = False
            hasTextInSlide = False
          End If
        End If
      Next
    Next
    ' The slide figure comes from the Slides collection itself, and the section figure from
    ' SectionProperties.
    SlideCount.Text = CStr(oPres.Slides.Count)
    Sections.Text = CStr(oPres.SectionProperties.Count)
    Charts.Text = CStr(NumCharts)
    Comments.Text = CStr(NumComments)
    Media.Text = CStr(NumMediaFiles)
    ' Notes shows the number of slides with non-empty notes; the notes word count goes to
    ' WordNotesCtr.
    Notes.Text = CStr(iNotesSlides)
    Pictures.Text = CStr(NumPhotos)
    SmartArt.Text = CStr(NumSmartArt)
    Tables.Text = CStr(NumTables)
    TextCtr.Text = CStr(NumTextboxes)

    'Slide Depth
    WordSlidesCtr.Text = CStr(iSlideWords)
    WordNotesCtr.Text = CStr(iNotesWords)
    TotalWordsCtr.Text = CStr(iTotalWords)
  End Sub

  Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
    ' Opens the help text in a separate non-modal window whose title joins two resource labels
    ' with a dash.
    Dim hlp As New frmHelp
    hlp.Text = ResourceStrings.rLbl_Group1 & " - " & ResourceStrings.rLbl_Stats_Button
    hlp.RichTextBox1.Text = ResourceStrings.frmCounts_Help
    hlp.Show()
  End Sub
End Class
