' Fills the document-creation form when it loads, from tags stored on the first slide of the
' active PowerPoint presentation, or, when a marker tag does not match, from the slide's
' placeholders and the controls' current states. InitLayoutNames, FillLayoutList and
' InitLayoutLabels run first, because the later layout selection indexes into ListBox2 and
' _layoutLabels. The load then splits on the marker tag into a saved-settings path and a
' first-time path. Both paths fill the shared _selectionItems array by fixed slot and mirror each
' slot as a row in ListBox1. _flagA is held True while loading and is set False only when the
' whole load succeeds, and any exception is reported in a message box.
Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.PowerPoint
Imports Resources

Partial Public Class frmDocCreate
   Inherits System.Windows.Forms.Form

   Private Sub frmDocCreate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Try
         'load
         _flagA = True
         MsgText.Text = Nothing
         MsgText.ForeColor = Drawing.Color.Blue
         ' All later reads go through this presentation. With no presentation open, or with no
         ' slide for Slides(1), the access throws and the Catch below reports it. PowerPoint
         ' collections are 1-based, so Slides(1) is the first slide.
         _presentation = _powerPointApp.ActivePresentation
         ' These three calls must run before the branches, since ListBox2.SelectedIndex and
         ' _layoutLabels(0) used below rely on what they fill.
         InitLayoutNames()
         FillLayoutList()
         InitLayoutLabels()
         _intStateD = -1
         ' The tag read here decides the branch: when it equals the looked-up marker 21778,
         ' settings are restored from tags, otherwise a first-time set of values is built.
         Dim strProject As String = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21736))
         ' Both outcomes enable the four checkboxes; only the non-matching case also clears their
         ' checks before the branch runs.
         If _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(26830)) = StringLookup.StringLookup.GetString(21778) Then
            ChkBoxTime.Enabled = True
            ChkBoxPresenter.Enabled = True
            ChkBoxParticipant.Enabled = True
            ChkBoxProducer.Enabled = True
         Else
            ChkBoxTime.Checked = False
            ChkBoxPresenter.Checked = False
            ChkBoxParticipant.Checked = False
            ChkBoxProducer.Checked = False
            ChkBoxTime.Enabled = True
            ChkBoxPresenter.Enabled = True
            ChkBoxParticipant.Enabled = True
            ChkBoxProducer.Enabled = True
         End If

         If strProject = StringLookup.StringLookup.GetString(21778) Then
            'load setting from document tag
            _selectionItems(0) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21790))
            _selectionItems(1) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21804))
            _selectionItems(2) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21824))
            _selectionItems(3) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21856))
            _selectionItems(4) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21890))
            _selectionItems(5) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21924))
            _selectionItems(6) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21960))
            _selectionItems(7) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22002))
            _selectionItems(8) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22042))
            _selectionItems(9) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22082))
            _selectionItems(10) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22110))
            _selectionItems(11) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22144))
            _selectionItems(12) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22192))
            _selectionItems(13) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(26850))
            _selectionItems(14) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(26898))

            TextBox_Doc_Title.Text = _selectionItems(0)
            ' Each row is a resource label, the 22244 separator and the value, added in slot order
            ' so ListBox1 mirrors _selectionItems.
            ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & StringLookup.StringLookup.GetString(22244) & TextBox_Doc_Title.Text)

            TextBox_Doc_Subtitle.Text = _selectionItems(1)
            ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & StringLookup.StringLookup.GetString(22244) & TextBox_Doc_Subtitle.Text)

            ' Only an exact match with cMsg_Yes checks the box; the row still shows the raw stored
            ' value, whatever it is.
            If _selectionItems(2) = ResourceStrings.cMsg_Yes Then
               ChkBoxCoverPage.Checked = True
            Else
               ChkBoxCoverPage.Checked = False
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_CP_Slide & StringLookup.StringLookup.GetString(22244) & _selectionItems(2))

            ' An empty orientation is replaced by the 22250 value, so it falls into the portrait
            ' case next. A value matching neither compare leaves both orientation buttons
            ' unchanged and adds no orientation row, so every later row moves up by one.
            If _selectionItems(3) = "" Then
               _selectionItems(3) = StringLookup.StringLookup.GetString(22250)
            End If
            If _selectionItems(3) = StringLookup.StringLookup.GetString(22250) Then
               Button_Orientation_Portrait.Checked = True
               ListBox1.Items.Add(ResourceStrings.Doc_Orientation & StringLookup.StringLookup.GetString(22244) & ResourceStrings.cMsg_Orientation_Portrait)
            ElseIf _selectionItems(3) = StringLookup.StringLookup.GetString(22256) Then
               Button_Orientation_Landscape.Checked = True
               ListBox1.Items.Add(ResourceStrings.Doc_Orientation & StringLookup.StringLookup.GetString(22244) & ResourceStrings.cMsg_Orientation_Landscape)
            End If

            ' The stored organization slot is not consulted; this path always checks
            ' Button_Org_Selledor.
            Button_Org_Selledor.Checked = True
            ListBox1.Items.Add(ResourceStrings.Doc_Organization & StringLookup.StringLookup.GetString(22244) & Button_Org_Selledor.Text)

            Dim LayoutDef As Integer
            ' The layout number is the first two characters of the stored label plus one, and the
            ' string + 1 here converts those characters to a number. So a label starting "03"
            ' gives 4, while a non-numeric start falls back to 1.
            If Not IsNumeric(Strings.Left(_selectionItems(5), 2)) Then
               LayoutDef = 1
            Else
               LayoutDef = CInt(Strings.Left(_selectionItems(5), 2) + 1)
            End If

            TextBox_DefaultLayout.Text = LayoutDef.ToString()
            ' SelectedIndex is zero-based, hence the minus one. The value must be below the number
            ' of items FillLayoutList added; otherwise the setter throws and the Catch reports it.
            ListBox2.SelectedIndex = LayoutDef - 1

            ' This row uses the 26944 separator instead of 22244, the same form the first-time
            ' path uses for its layout row.
            ListBox1.Items.Add(ResourceStrings.Doc_LayoutDefault & StringLookup.StringLookup.GetString(26944) & LayoutDef.ToString())

            If _selectionItems(6) = ResourceStrings.cMsg_Yes Then
               ChkBoxHideSlide.Checked = True
            Else
               ChkBoxHideSlide.Checked = False
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_Hide_Slide & StringLookup.StringLookup.GetString(22244) & _selectionItems(6))


            If _selectionItems(7) = ResourceStrings.cMsg_Yes Then
               ChkBoxHideNotes.Checked = True
            Else
               ChkBoxHideNotes.Checked = False
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_Hide_Note & StringLookup.StringLookup.GetString(22244) & _selectionItems(7))

            If _selectionItems(8) = ResourceStrings.cMsg_Yes Then
               ChkBoxHideCapture.Checked = True
            Else
               ChkBoxHideCapture.Checked = False
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_Hide_Capture & StringLookup.StringLookup.GetString(22244) & _selectionItems(8))


            ' The checks run in this order and the first match wins; a value containing none of
            ' the three looked-up strings selects Button96.
            If _selectionItems(9).Contains(StringLookup.StringLookup.GetString(22262)) Then
               Button300.Checked = True
            ElseIf _selectionItems(9).Contains(StringLookup.StringLookup.GetString(22272)) Then
               Button150.Checked = True
            ElseIf _selectionItems(9).Contains(StringLookup.StringLookup.GetString(22282)) Then
               Button220.Checked = True
            Else
               Button96.Checked = True
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_Quality & StringLookup.StringLookup.GetString(22244) & _selectionItems(9))


            ' Format is an exact compare, and anything other than the two looked-up values selects
            ' ButtonJPG.
            If _selectionItems(10) = StringLookup.StringLookup.GetString(22292) Then
               ButtonTIF.Checked = True
            ElseIf _selectionItems(10) = StringLookup.StringLookup.GetString(22302) Then
               ButtonPNG.Checked = True
            Else
               ButtonJPG.Checked = True
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_Format & StringLookup.StringLookup.GetString(22244) & _selectionItems(10))

            ' Empty or cMsg_No normalize to cMsg_No, and any other text, not only cMsg_Yes,
            ' normalizes to cMsg_Yes. For example, a stored value of "x" checks the box and
            ' rewrites slot 11 as yes. The same rule repeats for slots 12 to 14.
            If _selectionItems(11) = ResourceStrings.cMsg_No Or _selectionItems(11) = "" Then
               ChkBoxPresenter.Checked = False
               _selectionItems(11) = ResourceStrings.cMsg_No
            Else
               ChkBoxPresenter.Checked = True
               _selectionItems(11) = ResourceStrings.cMsg_Yes
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_PresenterOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(11))

            If _selectionItems(12) = ResourceStrings.cMsg_No Or _selectionItems(12) = "" Then
               ChkBoxParticipant.Checked = False
               _selectionItems(12) = ResourceStrings.cMsg_No
            Else
               ChkBoxParticipant.Checked = True
               _selectionItems(12) = ResourceStrings.cMsg_Yes
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_ParticipantOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(12))

            If _selectionItems(13) = ResourceStrings.cMsg_No Or _selectionItems(13) = "" Then
               ChkBoxTime.Checked = False
               _selectionItems(13) = ResourceStrings.cMsg_No
            Else
               ChkBoxTime.Checked = True
               _selectionItems(13) = ResourceStrings.cMsg_Yes
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_PresenterTime & StringLookup.StringLookup.GetString(22244) & _selectionItems(13))

            If _selectionItems(14) = ResourceStrings.cMsg_No Or _selectionItems(14) = "" Then
               ChkBoxProducer.Checked = False
               _selectionItems(14) = ResourceStrings.cMsg_No
            Else
               ChkBoxProducer.Checked = True
               _selectionItems(14) = ResourceStrings.cMsg_Yes
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_ProducerOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(14))

            ' In VB, comparing a string with Nothing treats Nothing as empty, so a missing or
            ' empty count tag gives 0; a non-numeric tag makes CInt throw into the Catch.
            If _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22312)) <> Nothing Then
               _selectiveCount = CInt(_presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22312)))
            Else
               _selectiveCount = 0
            End If

            If _selectiveCount > 0 Then

               ' The field _intStateA is the loop counter. Item i is read from the tag named by
               ' the 22360 prefix plus i and stored at slot 14 + i, so a count of 3 fills slots 15
               ' to 17. Its rows are added as raw values with no label prefix.
               For _intStateA = 1 To _selectiveCount
                  _selectionItems(14 + _intStateA) = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(22360) & _intStateA.ToString())
                  ListBox1.Items.Add(_selectionItems(14 + _intStateA))
               Next
            End If

         Else
            'document isn't created before
            If _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21790)) <> "" Then
               TextBox_Doc_Title.Text = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21790))
               _selectionItems(0) = TextBox_Doc_Title.Text
               ' Rows added in this block and in the scan below are discarded by the Clear further
               ' down and rebuilt from slots 0 and 1.
               ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & StringLookup.StringLookup.GetString(22244) & _selectionItems(0))
               If _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21804)) <> "" Then
                  TextBox_Doc_Subtitle.Text = _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(21804))
                  _selectionItems(1) = TextBox_Doc_Subtitle.Text
                  ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & StringLookup.StringLookup.GetString(22244) & _selectionItems(1))
               End If
            Else
               'load title and subtitle
               For Each shape As PowerPoint.Shape In _presentation.Slides(1).Shapes
                  ' If several title placeholders have text, the last one fills the textbox.
                  If shape.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
                     Select Case shape.PlaceholderFormat.Type
                        ' Any of the three title placeholder kinds counts as the title.
                        Case PpPlaceholderType.ppPlaceholderTitle, PpPlaceholderType.ppPlaceholderCenterTitle, PpPlaceholderType.ppPlaceholderVerticalTitle
                           If shape.HasTextFrame = MsoTriState.msoTrue Then
                              If shape.TextFrame.HasText = MsoTriState.msoTrue Then
                                 TextBox_Doc_Title.Text = shape.TextFrame.TextRange.Text
                                 _selectionItems(0) = TextBox_Doc_Title.Text
                                 ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & StringLookup.StringLookup.GetString(22244) & _selectionItems(0))
                              End If
                           End If
                        Case PpPlaceholderType.ppPlaceholderSubtitle
                           If shape.HasTextFrame = MsoTriState.msoTrue Then
                              If shape.TextFrame.HasText = MsoTriState.msoTrue Then
                                 TextBox_Doc_Subtitle.Text = shape.TextFrame.TextRange.Text
                                 _selectionItems(1) = TextBox_Doc_Subtitle.Text
                                 ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & StringLookup.StringLookup.GetString(22244) & _selectionItems(1))
                              Else
                                 ' A subtitle placeholder without text still records the textbox's
                                 ' current content.
                                 _selectionItems(1) = TextBox_Doc_Subtitle.Text
                                 ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & StringLookup.StringLookup.GetString(22244) & _selectionItems(1))
                              End If
                           End If
                     End Select
                  End If
               Next
            End If
            ' Rows 0 and 1 are always the title and subtitle, so the fixed rows keep their slots.
            ListBox1.Items.Clear()
            ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & StringLookup.StringLookup.GetString(22244) & _selectionItems(0))
            ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & StringLookup.StringLookup.GetString(22244) & _selectionItems(1))
            ' The cover-page slot follows the checkbox's current state, not any tag.
            If ChkBoxCoverPage.Checked = False Then
               _selectionItems(2) = ResourceStrings.cMsg_No
            Else
               _selectionItems(2) = ResourceStrings.cMsg_Yes
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_CP_Slide & StringLookup.StringLookup.GetString(22244) & _selectionItems(2))

            'doc_orientation and organization

            If Button_Orientation_Portrait.Checked = True Then
               _selectionItems(3) = StringLookup.StringLookup.GetString(22250)
               ListBox1.Items.Add(ResourceStrings.Doc_Orientation & StringLookup.StringLookup.GetString(22244) & ResourceStrings.cMsg_Orientation_Portrait)
            ElseIf Button_Orientation_Landscape.Checked = True Then
               _selectionItems(3) = StringLookup.StringLookup.GetString(22256)
               ListBox1.Items.Add(ResourceStrings.Doc_Orientation & StringLookup.StringLookup.GetString(22244) & ResourceStrings.cMsg_Orientation_Landscape)
            Else
               ' When neither orientation button is checked, the slot takes the 22396 value and
               ' the row shows the A4 landscape text.
               _selectionItems(3) = StringLookup.StringLookup.GetString(22396)
               ListBox1.Items.Add(ResourceStrings.Doc_Orientation & StringLookup.StringLookup.GetString(22244) & ResourceStrings.cMsg_Orientation_LandscapeA4)
            End If

            ' Scans every slide from 1 and stops at the first one carrying any of three looked-up
            ' tags with text. If none is found, Button_Org_Selledor keeps the checked state it
            ' already had. _intStateA is reused here as the counter.
            _intStateA = 1
            While _intStateA <= _presentation.Slides.Count
               If _presentation.Slides(_intStateA).Tags(StringLookup.StringLookup.GetString(22402)) <> "" Then
                  Button_Org_Selledor.Checked = True
                  Exit While
               End If
               If _presentation.Slides(_intStateA).Tags(StringLookup.StringLookup.GetString(22416)) <> "" Then
                  Button_Org_Selledor.Checked = True
                  Exit While
               End If
               If _presentation.Slides(_intStateA).Tags(StringLookup.StringLookup.GetString(22438)) <> "" Then
                  Button_Org_Selledor.Checked = True
                  Exit While
               End If
               _intStateA += 1
            End While

            ' Slot 4 gets 1 whatever the scan found, and the row below shows Button_Org_Selledor's
            ' text in either case.
            _selectionItems(4) = 1
            ListBox1.Items.Add(ResourceStrings.Doc_Organization & StringLookup.StringLookup.GetString(22244) & Button_Org_Selledor.Text)

            Button_Lay_Default.Checked = True
            ' The default layout is the first label filled by InitLayoutLabels. Index 0 here and
            ' the row's number 1 both refer to that first layout.
            _selectionItems(5) = _layoutLabels(0)
            ListBox2.SelectedIndex = 0
            ListBox1.Items.Add(ResourceStrings.Doc_LayoutDefault & StringLookup.StringLookup.GetString(26944) & 1)
            _selectionItems(6) = ResourceStrings.cMsg_No

            ListBox1.Items.Add(ResourceStrings.Doc_Hide_Slide & StringLookup.StringLookup.GetString(22244) & _selectionItems(6))

            _selectionItems(7) = ResourceStrings.cMsg_No
            ListBox1.Items.Add(ResourceStrings.Doc_Hide_Note & StringLookup.StringLookup.GetString(22244) & _selectionItems(7))

            _selectionItems(8) = ResourceStrings.cMsg_No
            ListBox1.Items.Add(ResourceStrings.Doc_Hide_Capture & StringLookup.StringLookup.GetString(22244) & _selectionItems(8))

            ' Quality and format are read from whichever radio button is checked, falling back to
            ' Button300 and ButtonTIF when none of the earlier ones is checked.
            If Button96.Checked = True Then
               _selectionItems(9) = Button96.Text
            ElseIf Button150.Checked = True Then
               _selectionItems(9) = Button150.Text
            ElseIf Button220.Checked = True Then
               _selectionItems(9) = Button220.Text
            Else
               _selectionItems(9) = Button300.Text
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_Quality & StringLookup.StringLookup.GetString(22244) & _selectionItems(9))


            If ButtonJPG.Checked = True Then
               _selectionItems(10) = ButtonJPG.Text
            ElseIf ButtonPNG.Checked = True Then
               _selectionItems(10) = ButtonPNG.Text
            Else
               _selectionItems(10) = ButtonTIF.Text
            End If
            ListBox1.Items.Add(ResourceStrings.Doc_Format & StringLookup.StringLookup.GetString(22244) & _selectionItems(10))

            ' On this path slots 11 to 14 start as cMsg_No regardless of the checkboxes' states.
            _selectionItems(11) = ResourceStrings.cMsg_No
            ListBox1.Items.Add(ResourceStrings.Doc_PresenterOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(11))

            _selectionItems(12) = ResourceStrings.cMsg_No
            ListBox1.Items.Add(ResourceStrings.Doc_ParticipantOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(12))

            _selectionItems(13) = ResourceStrings.cMsg_No
            ListBox1.Items.Add(ResourceStrings.Doc_PresenterTime & StringLookup.StringLookup.GetString(22244) & _selectionItems(13))

            _selectionItems(14) = ResourceStrings.cMsg_No
            ListBox1.Items.Add(ResourceStrings.Doc_ProducerOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(14))
         End If

         ' Repeats the earlier tag check after both branches. When the tag does not match, this
         ' clears the four checkboxes again, overriding any checks the saved-settings path
         ' restored for slots 11 to 14.
         If _presentation.Slides(1).Tags(StringLookup.StringLookup.GetString(26830)) = StringLookup.StringLookup.GetString(21778) Then
            ChkBoxTime.Enabled = True
            ChkBoxPresenter.Enabled = True
            ChkBoxParticipant.Enabled = True
            ChkBoxProducer.Enabled = True
         Else
            ChkBoxTime.Checked = False
            ChkBoxPresenter.Checked = False
            ChkBoxParticipant.Checked = False
            ChkBoxProducer.Checked = False
            ChkBoxTime.Enabled = True
            ChkBoxPresenter.Enabled = True
            ChkBoxParticipant.Enabled = True
            ChkBoxProducer.Enabled = True
         End If
         ' Reached only when nothing above threw; _intStateD is reset to -1 here as at the start.
         _flagA = False
         _intStateD = -1
      Catch ex As Exception
         ' Err.Clear resets the VB Err object. The message box shows the looked-up prefix followed
         ' by the exception text, and the form stays open with whatever was loaded before the
         ' failure.
         Err.Clear()
         MessageBox.Show(StringLookup.StringLookup.GetString(22450) & ex.Message, ResourceStrings.cMsg_ActionFailed, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End Try

   End Sub
End Class
