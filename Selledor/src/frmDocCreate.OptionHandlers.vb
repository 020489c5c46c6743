' Keeps the document-creation form's summary list in step with its option controls. Each checkbox
' or radio handler writes a value into a fixed slot of _selectionItems and rewrites the ListBox1
' row with the same index, so slot and row numbers must stay matched. Layouts are numbered 1 to 18
' for the user and indexed 0 to 17 in _layoutLabels, _layoutLabels2 and ListBox2. Selecting in
' ListBox2 drives the preview, while the two layout buttons validate the typed number and record
' it. _intStateD is a scratch index shared by the layout handlers, and the label arrays and
' ListBox2 hold nothing until InitLayoutNames, InitLayoutLabels and FillLayoutList have run.
Option Explicit On
Imports System.Drawing
Imports Microsoft.VisualBasic.FileIO
Imports Resources

Partial Public Class frmDocCreate
    Inherits Form

#Region "Variables"

    ''' <summary>
    ''' Fills the 18 layout names that the apply and add handlers store in _selectionItems; slot n
    ''' holds the name of layout n+1.
    ''' </summary>
    Private Sub InitLayoutNames()
        _layoutLabels(0) = StringLookup.StringLookup.GetString(22484)
        _layoutLabels(1) = StringLookup.StringLookup.GetString(22516)
        _layoutLabels(2) = StringLookup.StringLookup.GetString(22542)
        _layoutLabels(3) = StringLookup.StringLookup.GetString(22568)
        _layoutLabels(4) = StringLookup.StringLookup.GetString(22588)
        _layoutLabels(5) = StringLookup.StringLookup.GetString(22618)
        _layoutLabels(6) = StringLookup.StringLookup.GetString(22648)
        _layoutLabels(7) = StringLookup.StringLookup.GetString(22680)
        _layoutLabels(8) = StringLookup.StringLookup.GetString(22712)
        _layoutLabels(9) = StringLookup.StringLookup.GetString(22744)
        _layoutLabels(10) = StringLookup.StringLookup.GetString(22776)
        _layoutLabels(11) = StringLookup.StringLookup.GetString(22808)
        _layoutLabels(12) = StringLookup.StringLookup.GetString(22840)
        _layoutLabels(13) = StringLookup.StringLookup.GetString(22872)
        _layoutLabels(14) = StringLookup.StringLookup.GetString(22898)
        _layoutLabels(15) = StringLookup.StringLookup.GetString(22924)
        _layoutLabels(16) = StringLookup.StringLookup.GetString(22950)
        _layoutLabels(17) = StringLookup.StringLookup.GetString(22976)
    End Sub

    ''' <summary>
    ''' Shows the preview for the picked layout and copies its 1-based number into whichever layout
    ''' text box the active mode uses. For example, selecting index 2 writes 3 to the box and loads
    ''' the image resource named by the looked-up prefix plus 3 formatted with the looked-up format
    ''' string.
    ''' </summary>
    Private Sub UpdateLayoutPreview(o As Object, s As EventArgs) Handles ListBox2.SelectedIndexChanged
        MsgText.Text = StringLookup.StringLookup.GetString(28574)
        MsgText.ForeColor = Color.Blue
        ' Placed after the status message is set, so any later failure leaves that message and
        ' skips only the failing statement. A SelectedIndex of -1, for example, makes the
        ' _layoutLabels2 lookup fail without raising.
        On Error Resume Next
        Dim layoutNumber As String
        ' Both branches set _intStateD from the list; only the target text box depends on the
        ' mode.
        If Button_Lay_Default.Checked Then
            _intStateD = ListBox2.SelectedIndex
            TextBox_DefaultLayout.Text = _intStateD + 1
            layoutNumber = Format(_intStateD + 1, StringLookup.StringLookup.GetString(28646))
        Else
            _intStateD = ListBox2.SelectedIndex
            TextBox_SelectiveLayout.Text = _intStateD + 1
            layoutNumber = Format(_intStateD + 1, StringLookup.StringLookup.GetString(28646))
        End If

        ' GetObject returns an Object, which is assigned to the Image property by late binding.
        PictureBox3.Image = ResourceStrings.ResourceManager.GetObject(StringLookup.StringLookup.GetString(28654) & layoutNumber)
        Label3.Text = _layoutLabels2(_intStateD)
        Me.Refresh()

        ' In landscape, list indices 3 to 5 (layouts 4 to 6) are refused. The preview stays
        ' visible, but the message turns red and the mode's text box is emptied, so the apply and
        ' add buttons then report a missing layout.
        If Button_Orientation_Landscape.Checked Then
            Select Case ListBox2.SelectedIndex
                Case 3, 4, 5
                    MsgText.Text = StringLookup.StringLookup.GetString(28670)
                    MsgText.ForeColor = Color.Red
                    Beep()
                    If Button_Lay_Default.Checked Then
                        TextBox_DefaultLayout.Text = ""
                    Else
                        TextBox_SelectiveLayout.Text = ""
                    End If
            End Select
        End If
    End Sub

#End Region

#Region "Sub Routines"
    ''' <summary>
    ''' Adds the 18 rows, one per layout, so row i stands for layout i+1 and lines up with both
    ''' label arrays.
    ''' </summary>
    Private Sub FillLayoutList()
        Dim i As Integer
        For i = 0 To 17
            ' The & operator binds looser than +, so i + 1 is added first. Row 0 reads as the
            ' looked-up text followed by 1.
            ListBox2.Items.Add(StringLookup.StringLookup.GetString(26954) & i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Fills the descriptions shown under the preview. Several layouts share one description: slots
    ''' 6 to 10 share one text, and slots 11 and 12 share another.
    ''' </summary>
    Private Sub InitLayoutLabels()
        _layoutLabels2(0) = StringLookup.StringLookup.GetString(26962)
        _layoutLabels2(1) = StringLookup.StringLookup.GetString(27162)
        _layoutLabels2(2) = StringLookup.StringLookup.GetString(27320)
        _layoutLabels2(3) = StringLookup.StringLookup.GetString(27490)
        _layoutLabels2(4) = StringLookup.StringLookup.GetString(27588)
        _layoutLabels2(5) = StringLookup.StringLookup.GetString(27746)
        _layoutLabels2(6) = StringLookup.StringLookup.GetString(27922)
        _layoutLabels2(7) = StringLookup.StringLookup.GetString(27922)
        _layoutLabels2(8) = StringLookup.StringLookup.GetString(27922)
        _layoutLabels2(9) = StringLookup.StringLookup.GetString(27922)
        _layoutLabels2(10) = StringLookup.StringLookup.GetString(27922)
        _layoutLabels2(11) = StringLookup.StringLookup.GetString(28012)
        _layoutLabels2(12) = StringLookup.StringLookup.GetString(28012)
        _layoutLabels2(13) = StringLookup.StringLookup.GetString(28134)
        _layoutLabels2(14) = StringLookup.StringLookup.GetString(28234)
        _layoutLabels2(15) = StringLookup.StringLookup.GetString(28308)
        _layoutLabels2(16) = StringLookup.StringLookup.GetString(28388)
        _layoutLabels2(17) = StringLookup.StringLookup.GetString(28480)
    End Sub
#End Region

#Region "Text Changed Events"

    ''' <summary>
    ''' Slot 0 and row 0 hold the title, written as the caption, the text from GetString(22244), and
    ''' the typed value.
    ''' </summary>
    Private Sub TitleChanged(o As Object, s As EventArgs) Handles TextBox_Doc_Title.TextChanged
        ' While _flagA is True, every summary handler returns before touching _selectionItems or
        ' ListBox1.
        If _flagA = True Then Exit Sub
        On Error Resume Next
        _selectionItems(0) = TextBox_Doc_Title.Text
        ' Assigning to ListBox1.Items(0) fails when the row does not exist yet. On Error Resume
        ' Next skips that, so _selectionItems can hold a value with no matching row.
        ListBox1.Items(0) = ResourceStrings.Doc_CP_Title & StringLookup.StringLookup.GetString(22244) & _selectionItems(0)
    End Sub

    Private Sub SubtitleChanged(o As Object, s As EventArgs) Handles TextBox_Doc_Subtitle.TextChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        _selectionItems(1) = TextBox_Doc_Subtitle.Text
        ListBox1.Items(1) = ResourceStrings.Doc_CP_SubTitle & StringLookup.StringLookup.GetString(22244) & _selectionItems(1)
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this handler sets the error mode only after the Yes/No choice, so it
    ''' covers just the row update.
    ''' </summary>
    Private Sub CoverPageChanged(o As Object, s As EventArgs) Handles ChkBoxCoverPage.CheckedChanged
        If _flagA = True Then Exit Sub
        If ChkBoxCoverPage.Checked = True Then
            _selectionItems(2) = ResourceStrings.cMsg_Yes
        Else
            _selectionItems(2) = ResourceStrings.cMsg_No
        End If
        On Error Resume Next
        ListBox1.Items(2) = ResourceStrings.Doc_CP_Slide & StringLookup.StringLookup.GetString(22244) & _selectionItems(2)
    End Sub

    ''' <summary>
    ''' Each radio button of the pair raises CheckedChanged when it is unchecked as well. Only the
    ''' branch for the newly checked button writes slot 3, so one change of orientation writes
    ''' exactly once.
    ''' </summary>
    Private Sub OrientationPortraitChanged(o As Object, s As EventArgs) Handles Button_Orientation_Portrait.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If Button_Orientation_Portrait.Checked Then
            _selectionItems(3) = StringLookup.StringLookup.GetString(22250)
            ListBox1.Items(3) = ResourceStrings.Doc_Orientation & StringLookup.StringLookup.GetString(22244) & ResourceStrings.cMsg_Orientation_Portrait
        End If
    End Sub

    Private Sub OrientationLandscapeChanged(o As Object, s As EventArgs) Handles Button_Orientation_Landscape.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If Button_Orientation_Landscape.Checked Then
            _selectionItems(3) = StringLookup.StringLookup.GetString(22256)
            ListBox1.Items(3) = ResourceStrings.Doc_Orientation & StringLookup.StringLookup.GetString(22244) & ResourceStrings.cMsg_Orientation_Landscape
        End If
    End Sub

    ''' <summary>
    ''' Slot 4 stores a looked-up value, while row 4 shows the button's own caption.
    ''' </summary>
    Private Sub OrganizationChanged(o As Object, s As EventArgs) Handles Button_Org_Selledor.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If Button_Org_Selledor.Checked Then
            _selectionItems(4) = StringLookup.StringLookup.GetString(23002)
            ListBox1.Items(4) = ResourceStrings.Doc_Organization & StringLookup.StringLookup.GetString(22244) & Button_Org_Selledor.Text
        End If
    End Sub
#End Region

#Region "Button_CheckedChanged Events"

    ''' <summary>
    ''' Both radio handlers run on every mode switch; the one whose button was just unchecked only
    ''' clears the message and resets _intStateD.
    ''' </summary>
    Private Sub LayoutDefaultChecked(o As Object, s As EventArgs) Handles Button_Lay_Default.CheckedChanged
        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue

        If Button_Lay_Default.Checked Then
            Button_Change_Default.Enabled = True
            TextBox_DefaultLayout.Enabled = True
            Button_Add_Selective.Enabled = False
            TextBox_Selective_Slides.Enabled = False
            TextBox_SelectiveLayout.Enabled = False
            ' Restores the list selection from a valid typed number. Setting SelectedIndex can
            ' raise UpdateLayoutPreview, which rewrites _intStateD and the same text box.
            If IsNumeric(TextBox_DefaultLayout.Text) AndAlso CDbl(TextBox_DefaultLayout.Text) >= 1 AndAlso CDbl(TextBox_DefaultLayout.Text) <= 18 Then
                _intStateD = CInt(TextBox_DefaultLayout.Text)
                _intStateD -= 1
                ListBox2.SelectedIndex = _intStateD
            End If
        End If
        ' Runs whether or not the button is checked, so no stale index survives the switch.
        _intStateD = -1
    End Sub

    ''' <summary>
    ''' Mirrors LayoutDefaultChecked for the selective mode, enabling the slide box and add button
    ''' and disabling the default controls.
    ''' </summary>
    Private Sub LayoutSelectiveChecked(o As Object, s As EventArgs) Handles Button_Lay_Selective.CheckedChanged
        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue
        If Button_Lay_Selective.Checked Then
            Button_Change_Default.Enabled = False
            TextBox_DefaultLayout.Enabled = False
            Button_Add_Selective.Enabled = True
            TextBox_Selective_Slides.Enabled = True
            TextBox_SelectiveLayout.Enabled = True
            If IsNumeric(TextBox_SelectiveLayout.Text) AndAlso CDbl(TextBox_SelectiveLayout.Text) >= 1 AndAlso CDbl(TextBox_SelectiveLayout.Text) <= 18 Then
                _intStateD = CInt(TextBox_SelectiveLayout.Text)
                _intStateD -= 1
                ListBox2.SelectedIndex = _intStateD
            End If
        End If
        _intStateD = -1
    End Sub

    ''' <summary>
    ''' Slot and row 13 hold the presenter-time Yes/No value; the pattern is shared by the hide
    ''' handlers below.
    ''' </summary>
    Private Sub PresenterTimeChanged(o As Object, s As EventArgs) Handles ChkBoxTime.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If ChkBoxTime.Checked Then
            _selectionItems(13) = ResourceStrings.cMsg_Yes
        Else
            _selectionItems(13) = ResourceStrings.cMsg_No
        End If
        ListBox1.Items(13) = ResourceStrings.Doc_PresenterTime & StringLookup.StringLookup.GetString(22244) & _selectionItems(13)
    End Sub

    ''' <summary>
    ''' Presenter, participant and producer act as a group where at most one is checked. Slots 11,
    ''' 12 and 14 hold their Yes/No values.
    ''' </summary>
    Private Sub PresenterOnlyChanged(o As Object, s As EventArgs) Handles ChkBoxPresenter.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If ChkBoxPresenter.Checked Then
            _selectionItems(11) = ResourceStrings.cMsg_Yes
            ' Unchecking the other two raises their handlers, which write No into their own slots
            ' and rows before this handler writes row 11.
            ChkBoxParticipant.Checked = False
            ChkBoxProducer.Checked = False
        Else
            _selectionItems(11) = ResourceStrings.cMsg_No
        End If
        ListBox1.Items(11) = ResourceStrings.Doc_PresenterOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(11)
    End Sub

    Private Sub ParticipantOnlyChanged(o As Object, s As EventArgs) Handles ChkBoxParticipant.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If ChkBoxParticipant.Checked Then
            _selectionItems(12) = ResourceStrings.cMsg_Yes
            ChkBoxPresenter.Checked = False
            ChkBoxProducer.Checked = False
        Else
            _selectionItems(12) = ResourceStrings.cMsg_No
        End If
        ListBox1.Items(12) = ResourceStrings.Doc_ParticipantOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(12)
    End Sub

    Private Sub ProducerOnlyChanged(o As Object, s As EventArgs) Handles ChkBoxProducer.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If ChkBoxProducer.Checked Then
            _selectionItems(14) = ResourceStrings.cMsg_Yes
            ChkBoxPresenter.Checked = False
            ChkBoxParticipant.Checked = False
        Else
            _selectionItems(14) = ResourceStrings.cMsg_No
        End If
        ListBox1.Items(14) = ResourceStrings.Doc_ProducerOnly & StringLookup.StringLookup.GetString(22244) & _selectionItems(14)
    End Sub

    ''' <summary>
    ''' Slots and rows 6, 7 and 8 hold the hide-slide, hide-notes and hide-capture flags.
    ''' </summary>
    Private Sub HideSlideChanged(o As Object, s As EventArgs) Handles ChkBoxHideSlide.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If ChkBoxHideSlide.Checked Then
            _selectionItems(6) = ResourceStrings.cMsg_Yes
        Else
            _selectionItems(6) = ResourceStrings.cMsg_No
        End If
        ListBox1.Items(6) = ResourceStrings.Doc_Hide_Slide & StringLookup.StringLookup.GetString(22244) & _selectionItems(6)
    End Sub
    Private Sub HideNotesChanged(o As Object, s As EventArgs) Handles ChkBoxHideNotes.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If ChkBoxHideNotes.Checked Then
            _selectionItems(7) = ResourceStrings.cMsg_Yes
        Else
            _selectionItems(7) = ResourceStrings.cMsg_No
        End If
        ListBox1.Items(7) = ResourceStrings.Doc_Hide_Note & StringLookup.StringLookup.GetString(22244) & _selectionItems(7)
    End Sub

    Private Sub HideCaptureChanged(o As Object, s As EventArgs) Handles ChkBoxHideCapture.CheckedChanged
        If _flagA = True Then Exit Sub
        On Error Resume Next
        If ChkBoxHideCapture.Checked Then
            _selectionItems(8) = ResourceStrings.cMsg_Yes
        Else
            _selectionItems(8) = ResourceStrings.cMsg_No
        End If
        ListBox1.Items(8) = ResourceStrings.Doc_Hide_Capture & StringLookup.StringLookup.GetString(22244) & _selectionItems(8)
    End Sub

    ''' <summary>
    ''' Validates the typed default layout and records it in slot 5. Empty, non-numeric or
    ''' out-of-range text beeps and shows the missing-layout message; only the last two clear the
    ''' box.
    ''' </summary>
    Private Sub ApplyDefaultLayout(o As Object, s As EventArgs) Handles Button_Change_Default.Click
        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue
        ' Removes every occurrence of the looked-up text before the value is tested.
        TextBox_DefaultLayout.Text = TextBox_DefaultLayout.Text.Replace(StringLookup.StringLookup.GetString(28782), "")
        If TextBox_DefaultLayout.Text = Nothing Then
            Beep()
            MsgText.Text = ResourceStrings.Doc_LayoutMissing
            MsgText.ForeColor = Color.Red
            Exit Sub
        ElseIf IsNumeric(TextBox_DefaultLayout.Text) Then
            ' The test runs on the Double, but CInt below rounds to nearest, with halves going to
            ' even. For example, 3.6 passes, becomes 4 and selects index 3, and 18.4 passes and
            ' becomes 18.
            If CDbl(TextBox_DefaultLayout.Text) < 1 Or _
            CDbl(TextBox_DefaultLayout.Text) > 18 Then
                Beep()
                MsgText.Text = ResourceStrings.Doc_LayoutMissing
                MsgText.ForeColor = Color.Red
                TextBox_DefaultLayout.Text = Nothing
                Exit Sub
            End If
        Else
            Beep()
            MsgText.Text = ResourceStrings.Doc_LayoutMissing
            MsgText.ForeColor = Color.Red
            TextBox_DefaultLayout.Text = Nothing
            Exit Sub
        End If
        _intStateD = CInt(TextBox_DefaultLayout.Text)
        _intStateD -= 1
        ' Slot 5 keeps the layout name, while row 5 shows only the number. For example, input 7
        ' gives index 6, so the slot gets _layoutLabels(6) and the box and row show 7.
        _selectionItems(5) = _layoutLabels(_intStateD)
        TextBox_DefaultLayout.Text = _intStateD + 1
        ' Row 5 joins its parts with the text from GetString(26944), not the one the other rows
        ' use.
        ListBox1.Items(5) = ResourceStrings.Doc_LayoutDefault & StringLookup.StringLookup.GetString(26944) & _intStateD + 1
        MsgText.Text = ResourceStrings.cMsg_ActionSuccessful
        MsgText.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Appends one selective-layout entry per click after checking the layout number (1 to 18, as
    ''' for the default) and a non-empty slide list.
    ''' </summary>
    Private Sub AddSelectiveLayout(o As Object, s As EventArgs) Handles Button_Add_Selective.Click
        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue

        TextBox_SelectiveLayout.Text = TextBox_SelectiveLayout.Text.Replace(StringLookup.StringLookup.GetString(28782), "")
        If TextBox_SelectiveLayout.Text = Nothing Then
            Beep()
            MsgText.Text = ResourceStrings.Doc_LayoutMissing
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If

        If Not IsNumeric(TextBox_SelectiveLayout.Text) OrElse
        CDbl(TextBox_SelectiveLayout.Text) < 1 OrElse
        CDbl(TextBox_SelectiveLayout.Text) > 18 Then
            Beep()
            MsgText.Text = ResourceStrings.Doc_LayoutMissing
            MsgText.ForeColor = Color.Red
            TextBox_SelectiveLayout.Text = Nothing
            Exit Sub
        End If

        If TextBox_Selective_Slides.Text = Nothing Then
            Beep()
            MsgText.Text = ResourceStrings.Doc_SlideNumbersMissing
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If

        _intStateD = CInt(TextBox_SelectiveLayout.Text)
        _intStateD -= 1

        Dim Slides As String
        Slides = TextBox_Selective_Slides.Text
        ' The new slot index equals ListBox1.Items.Count before the Add, so slot and row match.
        ' With 15 rows, the entry goes to _selectionItems(15) and becomes row 15. The slot holds
        ' the layout name, while the row holds its number.
        _selectionItems(ListBox1.Items.Count) = ResourceStrings.Doc_LayoutSelective & StringLookup.StringLookup.GetString(22244) & Slides & StringLookup.StringLookup.GetString(22244) & ResourceStrings.Doc_Layout & StringLookup.StringLookup.GetString(22244) & _layoutLabels(_intStateD)
        ListBox1.Items.Add(ResourceStrings.Doc_LayoutSelective & StringLookup.StringLookup.GetString(22244) & Slides & StringLookup.StringLookup.GetString(22244) & ResourceStrings.Doc_Layout & StringLookup.StringLookup.GetString(26944) & _intStateD + 1)
        TextBox_SelectiveLayout.Text = _intStateD + 1
        MsgText.Text = ResourceStrings.cMsg_ActionSuccessful
        MsgText.ForeColor = Color.Blue
        ' Both inputs are cleared and focus returns to the slide box, ready for the next entry.
        TextBox_Selective_Slides.Text = Nothing
        TextBox_SelectiveLayout.Text = Nothing
        TextBox_Selective_Slides.Focus()
        ' Counts the entries added, and _intStateD is reset as in the mode handlers.
        _selectiveCount += 1
        _intStateD = -1
    End Sub

#End Region

End Class
