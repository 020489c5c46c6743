' A PowerPoint task pane that collects documentation settings for the active presentation and
' shows them as a summary list. On Continue it writes those settings as tags on the slides, copies
' them into wrdDocs and calls its PPTDoc_New. Load fills the summary either from tags an earlier
' Continue left on slide 1, or from the slide 1 placeholders and the controls' current state.
' isLoading keeps the change handlers quiet until the list exists. sDocAspects and ListBox1 stay
' in step by index: rows 0 to 12 hold fixed settings, rows from 13 hold selective layout entries,
' and each handler rewrites both its slot and the matching row.
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports Microsoft.Office.Core
Imports Resources
Imports OfficeAutomation

Public Class DocLayoutPane

    ''' <summary>
    ''' nImage and nCount serve as loop counters. nSelective counts selective entries, and
    ''' nPickedLayout holds the picked ListView1 index, or -1 for none.
    ''' </summary>
    Private nImage As Integer
    Private nCount As Integer
    Private nSelective As Integer
    Private nPickedLayout As Integer
    ''' <summary>
    ''' Both references are taken when the pane object is created, so the pane keeps working on the
    ''' presentation that was active at that moment, even if another one is activated later.
    ''' </summary>
    Private PPT_App As PowerPoint.Application = Globals.ThisAddin.Application
    Private PPT_Doc As PowerPoint.Presentation = PPT_App.ActivePresentation
    Private isLoading As Boolean
    Private isVerifying As Boolean
    ''' <summary>
    ''' Slot n mirrors ListBox1 row n. Slots 0 to 12 are the fixed settings (title, subtitle, cover
    ''' page, orientation, organization, default layout, three hide flags, quality, format,
    ''' presenter-only, participant-only). Slots 13 onward hold the selective entries as their
    ''' display text.
    ''' </summary>
    Private sDocAspects(999) As String

    ''' <summary>
    ''' The index of each name equals the ListView1 item index and its ImageList1 image index. Load
    ''' adds one item per image, so the image list may hold at most 18 images.
    ''' </summary>
    Private sSLD_Layouts(17) As String

    Public Sub New()

        ' Layout names are filled right after the designer controls exist. Load fills them again
        ' before it builds ListView1.
        Call InitializeComponent()
        Call InitLayoutNames()

    End Sub

    ''' <summary>
    ''' Turns a ListView1 selection into either a summary row (during load) or the pending pick used
    ''' by the Change and Add buttons.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        Dim position As ListView.SelectedListViewItemCollection
        Dim value As Integer

        Try
            value = -1
            position = Nothing
            position = ListView1.SelectedItems

            ' MultiSelect is False, so at most one item is selected. With none selected, value
            ' stays -1.
            For Each i As ListViewItem In position
                value = i.Index
            Next

            ' During load a selection only adds the default-layout row to the summary. Afterwards
            ' it records the picked layout index in nPickedLayout for the Change and Add buttons.
            If isLoading = True Then
                ' During load this runs only when the non-tagged branch selects item 0. It appends
                ' row 5, so it must run after row 4 is added and before row 6.
                ListBox1.Items.Add("Slide Layout default: " & sSLD_Layouts(value))

            Else
                ' Clearing the selection also ends here with value -1, so any clear of
                ' SelectedItems outside load resets the pending pick.
                nPickedLayout = value

            End If

            position = Nothing
            value = 0
            ' Exceptions, including an index outside sSLD_Layouts, are reported in a message box
            ' instead of escaping the event.
            Refresh()

        Catch ex As Exception
            Err.Clear()
            MessageBox.Show("There was an error : " & ex.Message, ResourceStrings.cMsg_ActionFailed, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    'customization ----------------------
    ' the _load from this pane is always the first executed part of the code and thus will init each load of the pane 
    ' the main task of this pane is to initialize settings for the following code parts. 
    ' next: for a very first time use, there are no values for the variables saved so these need to be set.
    ' for already used documents, the previously saved values will be read and used to setup the pane
    ' finally the standard values will be used to setup the pane

    ' most important: isLoading is used on each item to capture settings and reflect them in the pane
    'therefore: isLoading = true till the end of load part


    Private Sub DocLayoutPane_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim oShape As PowerPoint.Shape
        Dim sStringToCheck As String

        Try
            ' Runs before any state is set, so the cleanup happens on every load of the pane.
            Call Globals.ThisAddin.RemoveOrphanedTaskPanes()

            ' Must be True before any control is changed below. Setting a checkbox or radio button
            ' fires its CheckedChanged handler, and those handlers write ListBox1 rows by index
            ' that do not exist yet.
            isLoading = True
            MsgText.Text = Nothing
            MsgText.ForeColor = Color.Blue
            Call InitLayoutNames()

            ' hier wird die Anzahl der Images geprüft - in der Listview die Zeilen eingefügt und die Bilder zugeordnet

            For nImage = 0 To ImageList1.Images.Count - 1
                ListView1.Items.Add(sSLD_Layouts(nImage), nImage)
            Next

            nPickedLayout = -1

            ' Continue writes DocLayout = "A" on slide 1, so this test separates presentations
            ' saved through this pane from fresh ones.
            sStringToCheck = PPT_Doc.Slides(1).Tags.Item("DocLayout")

            If sStringToCheck = "A" Then       'We have a Selledor presentation

                ' Tags are read into slots 0 to 12 in the same order the rows are added below,
                ' which keeps slot n equal to row n.
                sDocAspects(0) = PPT_Doc.Slides(1).Tags.Item("CPTitle")
                sDocAspects(1) = PPT_Doc.Slides(1).Tags.Item("CPSubtitle")
                sDocAspects(2) = PPT_Doc.Slides(1).Tags.Item("CPODate")
                sDocAspects(3) = PPT_Doc.Slides(1).Tags.Item("Orient")
                sDocAspects(4) = PPT_Doc.Slides(1).Tags.Item("Selledor-Hier")
                sDocAspects(5) = PPT_Doc.Slides(1).Tags.Item("Layout-Default")
                sDocAspects(6) = PPT_Doc.Slides(1).Tags.Item("HideSlide")
                sDocAspects(7) = PPT_Doc.Slides(1).Tags.Item("HideNote")
                sDocAspects(8) = PPT_Doc.Slides(1).Tags.Item("HideCapture")
                sDocAspects(9) = PPT_Doc.Slides(1).Tags.Item("Quality")
                sDocAspects(10) = PPT_Doc.Slides(1).Tags.Item("Format")
                sDocAspects(11) = PPT_Doc.Slides(1).Tags.Item("Presenter_Only")
                sDocAspects(12) = PPT_Doc.Slides(1).Tags.Item("Participant_Only")
                TextBox_Doc_Title.Text = sDocAspects(0)
                ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & " : " & TextBox_Doc_Title.Text)
                TextBox_Doc_Subtitle.Text = sDocAspects(1)
                ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & " : " & TextBox_Doc_Subtitle.Text)
                ' The stored CPODate value is replaced with cMsg_No here, so row 2 always shows
                ' that text.
                sDocAspects(2) = ResourceStrings.cMsg_No
                ListBox1.Items.Add(ResourceStrings.Doc_CP_Slide & " : " & sDocAspects(2))

                ' A missing orientation tag is treated as portrait.
                If sDocAspects(3) = "" Then
                    sDocAspects(3) = Button_Orientation_Portrait.Text
                End If

                ' Matching is by button caption, so orientation tags hold the caption text. Any
                ' caption that matches neither of the first two falls through to Landscape A4.
                If sDocAspects(3) = Button_Orientation_Portrait.Text Then       'Portrait

                    Button_Orientation_Portrait.Checked = True
                    ListBox1.Items.Add(ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_Portrait)

                ElseIf sDocAspects(3) = Button_Orientation_Landscape.Text Then  'Landscape

                    Button_Orientation_Landscape.Checked = True
                    ListBox1.Items.Add(ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_Landscape)

                Else                                                            'Landscape A4

                    Button_Orientation_LandscapeA4.Checked = True
                    ListBox1.Items.Add(ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_LandscapeA4)

                End If

                Button_Org_Selledor.Checked = True                                'For heavens sake we are working with a Selledor now!
                ListBox1.Items.Add(ResourceStrings.Doc_Organization & " : " & Button_Org_Selledor.Text)
                ' Row 5 is built straight from the Layout-Default tag, and no ListView1 item is
                ' selected, so no layout is pre-picked.
                ListBox1.Items.Add(ResourceStrings.Doc_LayoutDefault & " : " & sDocAspects(5))

                ' Only the exact cMsg_Yes text checks a hide box. The row still shows the raw tag
                ' value, which may be empty.
                If sDocAspects(6) = ResourceStrings.cMsg_Yes Then

                    ChkBoxHideSlide.Checked = True

                Else

                    ChkBoxHideSlide.Checked = False

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_Hide_Slide & " : " & sDocAspects(6))

                If sDocAspects(7) = ResourceStrings.cMsg_Yes Then

                    ChkBoxHideNotes.Checked = True

                Else

                    ChkBoxHideNotes.Checked = False

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_Hide_Note & " : " & sDocAspects(7))

                If sDocAspects(8) = ResourceStrings.cMsg_Yes Then

                    ChkBoxHideCapture.Checked = True

                Else

                    ChkBoxHideCapture.Checked = False

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_Hide_Capture & " : " & sDocAspects(8))

                ' The tests run in the order 300, 150, 220 and the first caption found inside the
                ' tag wins. A tag that contains none of them selects 96.
                If sDocAspects(9).Contains(Button300.Text) Then

                    Button300.Checked = True

                ElseIf sDocAspects(9).Contains(Button150.Text) Then

                    Button150.Checked = True

                ElseIf sDocAspects(9).Contains(Button220.Text) Then

                    Button220.Checked = True

                Else

                    Button96.Checked = True

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_Quality & " : " & sDocAspects(9))

                ' A format tag matching neither TIF nor PNG selects JPG.
                If sDocAspects(10) = ButtonTIF.Text Then

                    ButtonTIF.Checked = True

                ElseIf sDocAspects(10) = ButtonPNG.Text Then

                    ButtonPNG.Checked = True

                Else

                    ButtonJPG.Checked = True

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_Format & " : " & sDocAspects(10))

                ' Any value other than cMsg_No or empty counts as yes and is rewritten as
                ' cMsg_Yes, so the row and the slot both hold one of the two words.
                If sDocAspects(11) = ResourceStrings.cMsg_No Or sDocAspects(11) = "" Then

                    ChkBoxPresenter.Checked = False
                    sDocAspects(11) = ResourceStrings.cMsg_No

                Else

                    ChkBoxPresenter.Checked = True
                    sDocAspects(11) = ResourceStrings.cMsg_Yes

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_PresenterOnly & " : " & sDocAspects(11))

                If sDocAspects(12) = ResourceStrings.cMsg_No Or sDocAspects(12) = "" Then

                    ChkBoxParticipant.Checked = False
                    sDocAspects(12) = ResourceStrings.cMsg_No

                Else

                    ChkBoxParticipant.Checked = True
                    sDocAspects(12) = ResourceStrings.cMsg_Yes

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_ParticipantOnly & " : " & sDocAspects(12))

                ' A missing tag returns an empty string, which VB treats as equal to Nothing.
                ' Otherwise the tag text is converted implicitly to an Integer.
                If (PPT_Doc.Slides(1).Tags.Item("Layout-CntSelective") = Nothing) Then

                    nSelective = 0

                Else

                    nSelective = PPT_Doc.Slides(1).Tags.Item("Layout-CntSelective")

                End If

                If (nSelective > 0) Then

                    ' Example: a count tag of "2" reads Layout-Selective_1 into slot 13 and
                    ' Layout-Selective_2 into slot 14. Both are added as rows 13 and 14, matching
                    ' their slots.
                    For nCount = 1 To nSelective

                        sDocAspects(12 + nCount) = PPT_Doc.Slides(1).Tags.Item("Layout-Selective_" & nCount.ToString)
                        ListBox1.Items.Add(sDocAspects(12 + nCount))

                    Next

                End If

            Else 'PPT document is not a Selledor document yet 
                'with a PPT document that we analyce we will find several aspects of the document (title slide, subtitle, potentially exsiting slide masters etc)
                'the minimum assumption is now: we have no Selledor aspects and start from scratch.


                'we should check if there is any title slide info in our PPT and if so we should use it

                If (PPT_Doc.Slides(1).Tags.Item("CPTitle") <> "") Then  'if the slide tag title is set, we assume a PPT title page

                    ' The tag value wins over any placeholder text, and the placeholder scan below
                    ' is skipped.
                    TextBox_Doc_Title.Text = PPT_Doc.Slides(1).Tags.Item("CPTitle")
                    sDocAspects(0) = TextBox_Doc_Title.Text
                    ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & " : " & sDocAspects(0))

                    If (PPT_Doc.Slides(1).Tags.Item("CPSubtitle") <> "") Then 'an existing subtitle tag is also reason to believe we have a PPT default title page

                        TextBox_Doc_Subtitle.Text = PPT_Doc.Slides(1).Tags.Item("CPSubtitle")
                        sDocAspects(1) = TextBox_Doc_Subtitle.Text
                        ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & " : " & sDocAspects(1))

                    End If

                Else      'we are looking for the title and subtitle placeholders on slide 1

                    ' If several title placeholders carry text, the last one wins.
                    For Each oShape In PPT_Doc.Slides(1).Shapes


                        ' Only placeholder shapes are looked at, so a title drawn in a plain text
                        ' box is not found.
                        If oShape.Type = MsoShapeType.msoPlaceholder Then

                            Select Case oShape.PlaceholderFormat.Type

                                Case PowerPoint.PpPlaceholderType.ppPlaceholderTitle, PowerPoint.PpPlaceholderType.ppPlaceholderCenterTitle, PowerPoint.PpPlaceholderType.ppPlaceholderVerticalTitle


                                    If oShape.HasTextFrame = MsoTriState.msoTrue Then

                                        If oShape.TextFrame.HasText = MsoTriState.msoTrue Then
                                            TextBox_Doc_Title.Text = oShape.TextFrame.TextRange.Text
                                            sDocAspects(0) = TextBox_Doc_Title.Text
                                            ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & " : " & sDocAspects(0))

                                        End If

                                    End If

                                Case PowerPoint.PpPlaceholderType.ppPlaceholderSubtitle

                                    If oShape.HasTextFrame = MsoTriState.msoTrue Then

                                        If oShape.TextFrame.HasText = MsoTriState.msoTrue Then
                                            TextBox_Doc_Subtitle.Text = oShape.TextFrame.TextRange.Text
                                            sDocAspects(1) = TextBox_Doc_Subtitle.Text
                                            ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & " : " & sDocAspects(1))

                                        Else

                                            ' An empty subtitle placeholder keeps whatever the
                                            ' subtitle box already holds.
                                            sDocAspects(1) = TextBox_Doc_Subtitle.Text
                                            ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & " : " & sDocAspects(1))

                                        End If

                                    End If

                            End Select 

                        End If

                    Next

                End If

                ' Rows 0 and 1 are always the title and subtitle, so the fixed rows keep their slots.
                ListBox1.Items.Clear() : ListBox1.Items.Add(ResourceStrings.Doc_CP_Title & " : " & sDocAspects(0)) : ListBox1.Items.Add(ResourceStrings.Doc_CP_SubTitle & " : " & sDocAspects(1))
                ' Rows added during the scan are cleared first, so even a slide with several title
                ' placeholders gives exactly one title row and one subtitle row.
                sDocAspects(2) = ResourceStrings.cMsg_No
                ListBox1.Items.Add(ResourceStrings.Doc_CP_Slide & " : " & sDocAspects(2))

                ' In this branch the orientation comes from whichever radio button is already
                ' checked, and the slot receives that button's caption.
                If (Button_Orientation_Portrait.Checked = True) Then 'Portrait

                    sDocAspects(3) = Button_Orientation_Portrait.Text
                    ListBox1.Items.Add(ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_Portrait)

                ElseIf (Button_Orientation_Landscape.Checked = True) Then 'Landscape

                    sDocAspects(3) = Button_Orientation_Landscape.Text
                    ListBox1.Items.Add(ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_Landscape)

                Else

                    sDocAspects(3) = Button_Orientation_LandscapeA4.Text 'Landscape A4
                    ListBox1.Items.Add(ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_LandscapeA4)
                End If

                ' Every slide is scanned, and the first zBig1, zBig2 or zBig3 tag found checks the
                ' Selledor option and stops the scan.
                For nCount = 1 To PPT_Doc.Slides.Count

                    If Not (PPT_Doc.Slides(nCount).Tags.Item("zBig1") = "") Then
                        Button_Org_Selledor.Checked = True
                        Exit For
                    End If
                    If Not (PPT_Doc.Slides(nCount).Tags.Item("zBig2") = "") Then
                        Button_Org_Selledor.Checked = True
                        Exit For
                    End If
                    If Not (PPT_Doc.Slides(nCount).Tags.Item("zBig3") = "") Then
                        Button_Org_Selledor.Checked = True
                        Exit For
                    End If
                Next

                ' The organization slot is set to 1 and row 4 shows the Selledor caption whether
                ' or not the scan found a tag.
                sDocAspects(4) = 1
                ListBox1.Items.Add(ResourceStrings.Doc_Organization & " : " & Button_Org_Selledor.Text)
                ' Button_Lay_Default_CheckedChanged has no isLoading guard, so it runs now and
                ' enables the default-change controls.
                Button_Lay_Default.Checked = True  ' initial when working with a non Selledor PPT document we asume the default layout settings

                ' Selecting while isLoading is True makes SelectedIndexChanged add the "Slide
                ' Layout default" row, row 5.
                ListView1.Items(0).Selected = True   'initial setting is default setting
                ' Set directly because the selection above adds the row but only records
                ' nPickedLayout after loading.
                sDocAspects(5) = sSLD_Layouts(0)   'initial setting is default setting

                sDocAspects(6) = ResourceStrings.cMsg_No 'initial setting is default setting
                ListBox1.Items.Add(ResourceStrings.Doc_Hide_Slide & " : " & sDocAspects(6))
                sDocAspects(7) = ResourceStrings.cMsg_No 'initial setting is default setting
                ListBox1.Items.Add(ResourceStrings.Doc_Hide_Note & " : " & sDocAspects(7))
                sDocAspects(8) = ResourceStrings.cMsg_No 'initial setting is default setting
                ListBox1.Items.Add(ResourceStrings.Doc_Hide_Capture & " : " & sDocAspects(8))

                ' Quality is copied from the checked radio button. If none of 96, 150 or 220 is
                ' checked, the 300 caption is used.
                If Button96.Checked = True Then  'if checked then just 'copy' the initial setting to the list

                    sDocAspects(9) = Button96.Text

                ElseIf Button150.Checked = True Then

                    sDocAspects(9) = Button150.Text

                ElseIf Button220.Checked = True Then

                    sDocAspects(9) = Button220.Text

                Else

                    sDocAspects(9) = Button300.Text

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_Quality & " : " & sDocAspects(9))

                ' Same for the format: with neither JPG nor PNG checked, TIF is used.
                If ButtonJPG.Checked = True Then  'if checked then just 'copy' the initial setting to the list

                    sDocAspects(10) = ButtonJPG.Text

                ElseIf ButtonPNG.Checked = True Then

                    sDocAspects(10) = ButtonPNG.Text

                Else

                    sDocAspects(10) = ButtonTIF.Text

                End If

                ListBox1.Items.Add(ResourceStrings.Doc_Format & " : " & sDocAspects(10))

                sDocAspects(11) = ResourceStrings.cMsg_No
                ListBox1.Items.Add(ResourceStrings.Doc_PresenterOnly & " : " & sDocAspects(11))
                sDocAspects(12) = ResourceStrings.cMsg_No
                ListBox1.Items.Add(ResourceStrings.Doc_ParticipantOnly & " : " & sDocAspects(12))

            End If

            ' Opens the topic-marker form and sets isVerifying while isLoading is still True, so
            ' Continue will not ask for confirmation.
            Button_TOC_Markers.PerformClick()
            isLoading = False
            ' Runs after isLoading is False, so the resulting SelectedIndexChanged stores -1
            ' instead of adding a row.
            ListView1.SelectedItems.Clear()
            nPickedLayout = -1

        Catch ex As Exception
            Err.Clear()
            MessageBox.Show("Error during opening Documentation Layout pane: " & ex.Message, ResourceStrings.cMsg_ActionFailed, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' These strings are written verbatim into Layout-Default and Layout-Selective tags and
    ''' compared against tags read on load. Changing one changes what older presentations match.
    ''' </summary>
    Private Sub InitLayoutNames()

        sSLD_Layouts(0) = "Blank"

        sSLD_Layouts(1) = "Title & Content"

        sSLD_Layouts(2) = "Two Content"

        sSLD_Layouts(3) = "Title Only"

        sSLD_Layouts(4) = "Picture"

        sSLD_Layouts(5) = "Content with Caption"

        sSLD_Layouts(6) = "Header Only"

        sSLD_Layouts(7) = "Section Header"

        sSLD_Layouts(8) = "Comparison"

        sSLD_Layouts(9) = "Title v. Text"

        sSLD_Layouts(10) = "Picture with Caption"

        sSLD_Layouts(11) = "2 Content v. 2"

        sSLD_Layouts(12) = "Dreispaltentitel"

        sSLD_Layouts(13) = "Vectortitel"

        sSLD_Layouts(14) = "Vectortext"

        sSLD_Layouts(15) = "Spaltentitel"

        sSLD_Layouts(16) = "Bildtitel"

        sSLD_Layouts(17) = ""

    End Sub
    Private Sub TextBox_Doc_Title_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Doc_Title.TextChanged

        ' During load, rows 0 and 1 may not exist yet. On Error Resume Next also drops the update
        ' if row 0 is missing.
        If isLoading Then Exit Sub
        On Error Resume Next
        sDocAspects(0) = TextBox_Doc_Title.Text
        ListBox1.Items(0) = ResourceStrings.Doc_CP_Title & " : " & sDocAspects(0)

    End Sub

    Private Sub TextBox_Doc_Subtitle_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Doc_Subtitle.TextChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        sDocAspects(1) = TextBox_Doc_Subtitle.Text
        ListBox1.Items(1) = ResourceStrings.Doc_CP_SubTitle & " : " & sDocAspects(1)

    End Sub

    Private Sub Button_Orientation_Portrait_CheckedChanged(sender As Object, e As EventArgs) Handles Button_Orientation_Portrait.CheckedChanged

        ' Every orientation handler writes only when its button becomes checked. The button losing
        ' the check fires too, and without the test it would overwrite slot 3.
        If isLoading Then Exit Sub
        On Error Resume Next
        If Button_Orientation_Portrait.Checked = True Then
            sDocAspects(3) = Button_Orientation_Portrait.Text
            ListBox1.Items(3) = ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_Portrait

        End If

    End Sub

    Private Sub Button_Orientation_Landscape_CheckedChanged(sender As Object, e As EventArgs) Handles Button_Orientation_Landscape.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If Button_Orientation_Landscape.Checked = True Then
            sDocAspects(3) = Button_Orientation_Landscape.Text
            ListBox1.Items(3) = ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_Landscape

        End If

    End Sub

    Private Sub Button_Orientation_LandscapeA4_CheckedChanged(sender As Object, e As EventArgs) Handles Button_Orientation_LandscapeA4.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If Button_Orientation_LandscapeA4.Checked = True Then
            sDocAspects(3) = Button_Orientation_LandscapeA4.Text
            ListBox1.Items(3) = ResourceStrings.Doc_Orientation & " : " & ResourceStrings.cMsg_Orientation_LandscapeA4

        End If

    End Sub

    Private Sub Button_Org_Selledor_CheckedChanged(sender As Object, e As EventArgs) Handles Button_Org_Selledor.CheckedChanged

        If isLoading Then Exit Sub
        ' Only the checked state is handled. No handler clears slot 4.
        If Not Button_Org_Selledor.Checked = True Then Exit Sub

        sDocAspects(4) = 1
        ListBox1.Items(4) = ResourceStrings.Doc_Organization & " : " & Button_Org_Selledor.Text

    End Sub

    Private Sub Button_Lay_Default_CheckedChanged(sender As Object, e As EventArgs) Handles Button_Lay_Default.CheckedChanged

        ' This handler has no isLoading guard and also runs during load.
        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue

        If (Button_Lay_Default.Checked = True) Then

            ' Default mode enables only the Change button. The selective controls stay disabled
            ' until the selective radio button is checked.
            Button_Change_Default.Enabled = True
            Button_Add_Selective.Enabled = False
            Button_Remove_Selective.Enabled = False
            TextBox_Selective_Slides.Enabled = False

        End If

        ' Drops any pick made under the other mode, so a layout picked for one button cannot be
        ' applied by the other.
        ListView1.SelectedItems.Clear()
        nPickedLayout = -1

    End Sub

    Private Sub Button_Lay_Selective_CheckedChanged(sender As Object, e As EventArgs) Handles Button_Lay_Selective.CheckedChanged

        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue

        If (Button_Lay_Selective.Checked = True) Then

            ' Selective mode is the reverse of default mode: Add, Remove and the slide list are
            ' enabled, and Change is disabled.
            Button_Change_Default.Enabled = False
            Button_Add_Selective.Enabled = True
            Button_Remove_Selective.Enabled = True
            TextBox_Selective_Slides.Enabled = True

        End If

        ListView1.SelectedItems.Clear()
        nPickedLayout = -1

    End Sub

    Private Sub ChkBoxPresenter_CheckChanged(sender As Object, e As EventArgs) Handles ChkBoxPresenter.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        ' Slot 11 holds only the words cMsg_Yes or cMsg_No, which Load reads back from the
        ' Presenter_Only tag.
        If (ChkBoxPresenter.Checked = True) Then

            sDocAspects(11) = ResourceStrings.cMsg_Yes

        Else

            sDocAspects(11) = ResourceStrings.cMsg_No

        End If

        ListBox1.Items(11) = ResourceStrings.Doc_PresenterOnly & " : " & sDocAspects(11)

    End Sub

    Private Sub ChkBoxParticipant_CheckChanged(sender As Object, e As EventArgs) Handles ChkBoxParticipant.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next

        ' Like the presenter box, this writes slot and row 12, which Continue stores as
        ' Participant_Only.
        If (ChkBoxParticipant.Checked = True) Then

            sDocAspects(12) = ResourceStrings.cMsg_Yes

        Else

            sDocAspects(12) = ResourceStrings.cMsg_No

        End If

        ListBox1.Items(12) = ResourceStrings.Doc_ParticipantOnly & " : " & sDocAspects(12)

    End Sub
    Private Sub ChkBoxHideSlide_CheckChanged(sender As Object, e As EventArgs) Handles ChkBoxHideSlide.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        ' Slots 6 to 8 hold cMsg_Yes or cMsg_No. On load, only the exact cMsg_Yes text re-checks
        ' the box.
        If (ChkBoxHideSlide.Checked = True) Then

            sDocAspects(6) = ResourceStrings.cMsg_Yes

        Else

            sDocAspects(6) = ResourceStrings.cMsg_No

        End If

        ListBox1.Items(6) = ResourceStrings.Doc_Hide_Slide & " : " & sDocAspects(6)

    End Sub

    Private Sub ChkBoxHideNotes_CheckChanged(sender As Object, e As EventArgs) Handles ChkBoxHideNotes.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (ChkBoxHideNotes.Checked = True) Then

            sDocAspects(7) = ResourceStrings.cMsg_Yes

        Else

            sDocAspects(7) = ResourceStrings.cMsg_No

        End If

        ListBox1.Items(7) = ResourceStrings.Doc_Hide_Note & " : " & sDocAspects(7)

    End Sub

    Private Sub ChkBoxHideCapture_CheckChanged(sender As Object, e As EventArgs) Handles ChkBoxHideCapture.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (ChkBoxHideCapture.Checked = True) Then

            sDocAspects(8) = ResourceStrings.cMsg_Yes

        Else

            sDocAspects(8) = ResourceStrings.cMsg_No

        End If

        ListBox1.Items(8) = ResourceStrings.Doc_Hide_Capture & " : " & sDocAspects(8)

    End Sub

    ''' <summary>
    ''' Replaces the default layout (slot and row 5) with the layout picked in ListView1.
    ''' </summary>
    Private Sub Button_Change_Default_Click(sender As Object, e As EventArgs) Handles Button_Change_Default.Click

        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue

        ' Without a pick the user gets a red message and nothing changes.
        If nPickedLayout = -1 Then
            Beep()
            MsgText.Text = ResourceStrings.Doc_LayoutMissing
            MsgText.ForeColor = Color.Red
            Exit Sub

        End If

        sDocAspects(5) = sSLD_Layouts(nPickedLayout)
        ListBox1.Items(5) = ResourceStrings.Doc_LayoutDefault & " : " & sSLD_Layouts(nPickedLayout)
        MsgText.Text = ResourceStrings.cMsg_ActionSuccessful
        MsgText.ForeColor = Color.Blue
        ' Clearing the selection fires SelectedIndexChanged, which already stores -1. The explicit
        ' reset keeps the rule even if that handler fails.
        ListView1.SelectedItems.Clear()
        nPickedLayout = -1

    End Sub

    Private Sub Button_Add_Selective_Click(sender As Object, e As EventArgs) Handles Button_Add_Selective.Click

        Dim sSlides As String

        MsgText.Text = Nothing
        MsgText.ForeColor = Color.Blue

        If nPickedLayout = -1 Then
            Beep()
            MsgText.Text = ResourceStrings.Doc_LayoutMissing
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If

        ' An empty box compares equal to Nothing in VB, so both empty and unset text are rejected.
        ' The slide text is not checked here; Continue parses it.
        If TextBox_Selective_Slides.Text = Nothing Then

            Beep()
            MsgText.Text = ResourceStrings.Doc_SlideNumbersMissing
            MsgText.ForeColor = Color.Red
            Exit Sub

        End If

        sSlides = TextBox_Selective_Slides.Text
        ' The slot is taken from the row count before the Add, so the entry lands at the same
        ' index as its new row. Continue reads sDocAspects(13) to sDocAspects(12 + nSelective), which
        ' matches only while rows 0 to 12 are the fixed settings.
        sDocAspects(ListBox1.Items.Count) = ResourceStrings.Doc_LayoutSelective & " : " & sSlides & " : " & ResourceStrings.Doc_Layout & " : " & sSLD_Layouts(nPickedLayout)
        ListBox1.Items.Add(ResourceStrings.Doc_LayoutSelective & " : " & sSlides & " : " & ResourceStrings.Doc_Layout & " : " & sSLD_Layouts(nPickedLayout))
        ListView1.SelectedItems.Clear()
        MsgText.Text = ResourceStrings.cMsg_ActionSuccessful
        MsgText.ForeColor = Color.Blue
        TextBox_Selective_Slides.Text = Nothing
        TextBox_Selective_Slides.Focus()
        ' The counter must match the number of rows from 13 onward, because Continue reads exactly
        ' nSelective slots starting at 13.
        nSelective = nSelective + 1
        nPickedLayout = -1

    End Sub

    Private Sub Button_Remove_Selective_Click(sender As Object, e As EventArgs) Handles Button_Remove_Selective.Click

        If ListBox1.SelectedItems.Count = 0 Then

            Beep()
            MsgText.Text = ResourceStrings.Doc_NothingSelected
            MsgText.ForeColor = Color.Red
            Exit Sub

        Else

            ' Rows 0 to 12 are the fixed settings and cannot be removed. Only selective rows from
            ' 13 onward can be.
            If ListBox1.SelectedIndex < 13 Then
                Beep()
                MsgText.Text = ResourceStrings.Doc_CannotDelete
                MsgText.ForeColor = Color.Red
                ListBox1.SelectedItems.Clear()
                Exit Sub

            Else
                MsgText.Text = Nothing
                MsgText.ForeColor = Color.Blue
                ' keep the stored selective entries in line with the list
                For nShift As Integer = ListBox1.SelectedIndex To sDocAspects.Length - 2
                    sDocAspects(nShift) = sDocAspects(nShift + 1)
                Next
                ListBox1.Items.Remove(ListBox1.Items(ListBox1.SelectedIndex))
                MsgText.Text = ResourceStrings.cMsg_ActionSuccessful
                MsgText.ForeColor = Color.Blue
                nSelective = nSelective - 1

            End If

        End If

    End Sub

    Private Sub Button96_CheckedChanged(sender As Object, e As EventArgs) Handles Button96.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (Button96.Checked = True) Then

            sDocAspects(9) = Button96.Text
            ListBox1.Items(9) = ResourceStrings.Doc_Quality & " : " & sDocAspects(9)
            ' The chosen resolution is written at once to a per-user registry value under a key
            ' built from the PowerPoint version. Continue writes the same value again.
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & PPT_App.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 96, RegistryValueKind.DWord)

        End If

    End Sub

    Private Sub Button150_CheckedChanged(sender As Object, e As EventArgs) Handles Button150.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (Button150.Checked = True) Then

            sDocAspects(9) = Button150.Text
            ListBox1.Items(9) = ResourceStrings.Doc_Quality & " : " & sDocAspects(9)
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & PPT_App.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 150, RegistryValueKind.DWord)

        End If

    End Sub
    Private Sub Button220_CheckedChanged(sender As Object, e As EventArgs) Handles Button220.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (Button220.Checked = True) Then

            sDocAspects(9) = Button220.Text
            ListBox1.Items(9) = ResourceStrings.Doc_Quality & " : " & sDocAspects(9)
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & PPT_App.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 220, RegistryValueKind.DWord)

        End If

    End Sub

    Private Sub Button300_CheckedChanged(sender As Object, e As EventArgs) Handles Button300.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (Button300.Checked = True) Then

            sDocAspects(9) = Button300.Text
            ListBox1.Items(9) = ResourceStrings.Doc_Quality & " : " & sDocAspects(9)
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & PPT_App.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 300, RegistryValueKind.DWord)

        End If

    End Sub

    Private Sub ButtonJPG_CheckedChanged(sender As Object, e As EventArgs) Handles ButtonJPG.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (ButtonJPG.Checked = True) Then

            ' Format slot 10 holds the radio caption, and Load matches that caption again on the
            ' next open.
            sDocAspects(10) = ButtonJPG.Text
            ListBox1.Items(10) = ResourceStrings.Doc_Format & " : " & sDocAspects(10)

        End If

    End Sub
    Private Sub ButtonPNG_CheckedChanged(sender As Object, e As EventArgs) Handles ButtonPNG.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (ButtonPNG.Checked = True) Then

            sDocAspects(10) = ButtonPNG.Text
            ListBox1.Items(10) = ResourceStrings.Doc_Format & " : " & sDocAspects(10)

        End If

    End Sub

    Private Sub ButtonTIF_CheckedChanged(sender As Object, e As EventArgs) Handles ButtonTIF.CheckedChanged

        If isLoading Then Exit Sub
        On Error Resume Next
        If (ButtonTIF.Checked = True) Then

            sDocAspects(10) = ButtonTIF.Text
            ListBox1.Items(10) = ResourceStrings.Doc_Format & " : " & sDocAspects(10)

        End If

    End Sub

    Private Sub HelpOnTopics_Click(sender As Object, e As EventArgs) Handles HelpOnTopics.Click

        ' Each click opens a new modeless help window. Earlier windows stay open.
        Dim helpdoc As New frmHelp
        helpdoc.Text = ResourceStrings.Help_WithTopicMarkers
        helpdoc.RichTextBox1.Text = ResourceStrings.Help_WithTopicMarkersText
        helpdoc.Show()

    End Sub

    Private Sub HelpOnLayout_Click(sender As Object, e As EventArgs) Handles HelpOnLayout.Click

        Dim helpdoc As New frmHelp
        helpdoc.Text = ResourceStrings.Help_WithLayouts
        helpdoc.RichTextBox1.Text = ResourceStrings.Help_WithLayoutsText
        helpdoc.Show()

    End Sub

    Private Sub HelpOnImages_Click(sender As Object, e As EventArgs) Handles HelpOnImages.Click

        Dim helpdoc As New frmHelp
        helpdoc.Text = ResourceStrings.Help_WithImages
        helpdoc.RichTextBox1.Text = ResourceStrings.Help_WithImagesText
        helpdoc.Show()

    End Sub

    ''' <summary>
    ''' Writes every setting as tags, applies the default and selective layouts to the slides,
    ''' saves, and starts document creation through wrdDocs. It closes the pane whether or not that
    ''' succeeds.
    ''' </summary>
    Private Sub Button_Continue_Settings_Click(sender As Object, e As EventArgs) Handles Button_Continue_Settings.Click

        Dim sSlideList As String
        Dim sEntry As String
        Dim sLayoutSelective As String
        Dim nCpyTags As Integer

        ' isVerifying is set only by opening the topic-marker form. Without it, the user must
        ' confirm with Yes to continue.
        If isVerifying = False Then

            Select Case MessageBox.Show(ResourceStrings.frmTags_NotVerified, ResourceStrings.cMsg_Confirm, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                Case System.Windows.Forms.DialogResult.Yes

                Case System.Windows.Forms.DialogResult.No

                    Exit Sub

            End Select

        End If

        'First slide tags

        PPT_Doc.Slides(1).Tags.Add("DocLayout", "A") 'Title-layout slide for management of document layout
        ' wrdDocs gets the box texts, not the slots, although the TextChanged handlers keep the
        ' two equal.
        wrdDocs.PresentationName = TextBox_Doc_Title.Text
        wrdDocs.PresentationSubtitle = TextBox_Doc_Subtitle.Text

        If (PPT_Doc.Slides(1).Tags.Item("CPTitle") <> wrdDocs.PresentationName) Then 'to capture the tagname also when the current value is nothing
            PPT_Doc.Slides(1).Tags.Add("CPTitle", wrdDocs.PresentationName)
        End If

        ' An empty subtitle is never written, so an older CPSubtitle tag stays on slide 1.
        If (wrdDocs.PresentationSubtitle <> Nothing) AndAlso (PPT_Doc.Slides(1).Tags.Item("CPSubtitle") <> wrdDocs.PresentationSubtitle) Then

            PPT_Doc.Slides(1).Tags.Add("CPSubtitle", wrdDocs.PresentationSubtitle)

        End If

        ' Slot 2 always holds cMsg_No, and CoverPage is set False to match.
        PPT_Doc.Slides(1).Tags.Add("CPODate", sDocAspects(2))
        wrdDocs.CoverPage = False

        PPT_Doc.Slides(1).Tags.Add("Orient", sDocAspects(3))

        ' Orientation picks the layout file name and sets docLayout to 2, 3 or 4.
        If (Button_Orientation_Portrait.Checked = True) Then 'Portrait

            ' Example: with Landscape checked, docLayout becomes 3 and the layout file name ends
            ' in -24-x300.
            wrdDocs.docLayout = 2
            ThisAddin.sFile = "Layout-Default-15-x300"

        ElseIf (Button_Orientation_Landscape.Checked = True) Then

            wrdDocs.docLayout = 3
            ThisAddin.sFile = "Layout-Default-24-x300"
        Else

            wrdDocs.docLayout = 4
            ' Checking the button here fires its handler, because isLoading is False. That updates
            ' slot 3 and row 3 after the Orient tag was already written.
            Button_Orientation_LandscapeA4.Checked = True
            ThisAddin.sFile = "Layout-Default-30-x300"
        End If

        PPT_Doc.Slides(1).Tags.Add("Selledor-Hier", sDocAspects(4))   'Hierarchies in document
        PPT_Doc.Slides(1).Tags.Add("HideSlide", sDocAspects(6))   'Slide hide in document
        PPT_Doc.Slides(1).Tags.Add("HideNote", sDocAspects(7))   'Slide hide notes in document
        PPT_Doc.Slides(1).Tags.Add("HideCapture", sDocAspects(8))   'Slide hide capture in document

        ' All three flags are reset first, so only the boxes checked now turn them on.
        wrdDocs.HideSlide = False
        wrdDocs.HideNotes = False
        wrdDocs.HideCapture = False

        If ChkBoxHideSlide.Checked Then

            wrdDocs.HideSlide = True

        End If

        If ChkBoxHideNotes.Checked Then

            wrdDocs.HideNotes = True

        End If

        If ChkBoxHideCapture.Checked Then

            wrdDocs.HideCapture = True

        End If

        PPT_Doc.Slides(1).Tags.Add("Presenter_Only", sDocAspects(11))
        PPT_Doc.Slides(1).Tags.Add("Participant_Only", sDocAspects(12))

        ' Reset first so that only the currently checked boxes enable presenter-only or
        ' participant-only notes.
        wrdDocs.PresenterOnlyNotes = False
        wrdDocs.ParticipantOnlyNotes = False

        If ChkBoxPresenter.Checked Then

            wrdDocs.PresenterOnlyNotes = True

        End If

        If ChkBoxParticipant.Checked Then

            wrdDocs.ParticipantOnlyNotes = True

        End If

        PPT_Doc.Slides(1).Tags.Add("Quality", sDocAspects(9))   'image quality in document

        PPT_Doc.Slides(1).Tags.Add("Format", sDocAspects(10))   'slide image format in document



        ' The registry value follows the checked quality button. If several were checked, the last
        ' matching write, up to 300, would remain.
        If Button96.Checked Then
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 96, RegistryValueKind.DWord)
        End If
        If Button150.Checked Then
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 150, RegistryValueKind.DWord)
        End If
        If Button220.Checked Then
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 220, RegistryValueKind.DWord)
        End If
        If Button300.Checked Then
            My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, "Img-Quality", 300, RegistryValueKind.DWord)
        End If

        ' If no format button is checked, the wrdDocs format fields keep whatever values they had
        ' before.
        If ButtonJPG.Checked Then
            wrdDocs.extFormat = PowerPoint.PpSaveAsFileType.ppSaveAsJPG
            wrdDocs.extFormatName = "JPG"
            wrdDocs.strFormat = "-"
        End If

        If ButtonPNG.Checked Then
            wrdDocs.extFormat = PowerPoint.PpSaveAsFileType.ppSaveAsPNG
            wrdDocs.extFormatName = "PNG"
            wrdDocs.strFormat = "-"
        End If

        If ButtonTIF.Checked Then
            wrdDocs.extFormat = PowerPoint.PpSaveAsFileType.ppSaveAsTIF
            wrdDocs.extFormatName = "TIF"
            wrdDocs.strFormat = "-"
        End If

        ' An empty default layout falls back to the Blank name, the same name as index 0.
        If (sDocAspects(5) = "") Then
            sDocAspects(5) = "Blank"
        End If

        PPT_Doc.Slides(1).Tags.Add("Layout-Default", sDocAspects(5))

        ' Every slide, slide 1 included, gets the default layout first. The selective loop below
        ' then overwrites the slides it names.
        For nCpyTags = 1 To PPT_Doc.Slides.Count

            PPT_Doc.Slides(nCpyTags).Tags.Add("Layout-Default", sDocAspects(5))

        Next

        ' The count is stored as text, and Load converts it back to decide how many
        ' Layout-Selective_n tags to read.
        PPT_Doc.Slides(1).Tags.Add("Layout-CntSelective", nSelective.ToString)

        If (nSelective > 0) Then

            ' Entries are applied in list order, so when two entries name the same slide, the
            ' later one sets that slide's layout. Example: entry 1 "1-3" Picture and entry 2 "2"
            ' Comparison leave slide 2 on Comparison.
            For nCount = 1 To nSelective

                PPT_Doc.Slides(1).Tags.Add("Layout-Selective_" & nCount.ToString, sDocAspects(12 + nCount))

                ' this is the code part to identify the given slides and to fix this layout as new layout info
                sEntry = sDocAspects(12 + nCount)
                ' The entry text is split into its slide list and its layout name. See
                ' SelectiveEntryPart for the format.
                sSlideList = SelectiveEntryPart(sEntry, True)
                sLayoutSelective = SelectiveEntryPart(sEntry, False)
                ' text is passed ByRef, so sSlideList is replaced by the expanded number list
                ' before performLayoutSelective reads it.
                ExtractSelNumbers(sSlideList)
                performLayoutSelective(sSlideList, sLayoutSelective)        ' (page, I want to change, layout I want to set for)

            Next

        End If

        PPT_Doc.Save() ' we did some actions on the slide tags so a simple 'save' before a first 'close' is senseful to avoid message box from ppt (save changes?)

        ' The full path of the saved presentation is handed over before PPTDoc_New runs.
        wrdDocs.pptFile = PPT_Doc.FullName
        ' A False result only shows a message; the pane below is still removed.
        If (wrdDocs.PPTDoc_New() = False) Then
            MessageBox.Show(ResourceStrings.cMsg_ActionFailed, "Documentation Style", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Call Globals.ThisAddin.RemoveDocLayoutTaskPane()


    End Sub

    Private Sub Button_Close_TaskPane_Click(sender As Object, e As EventArgs) Handles Button_Close_TaskPane.Click

        Call Globals.ThisAddin.RemoveDocLayoutTaskPane()

    End Sub

    Private Sub Button_TOC_Markers_Click(sender As Object, e As EventArgs) Handles Button_TOC_Markers.Click

        ' A new frmTags is shown on every click. isVerifying becomes True when the form opens,
        ' whatever the user does in it.
        Dim frmTags As New frmTags
        frmTags.MsgText.Text = ResourceStrings.frmTags_Verify
        frmTags.Show()
        isVerifying = True

    End Sub

    Private Function SelectiveEntryPart(ByRef text As String, bBefore As Boolean) As String
        Dim textOut As String

        ' An entry is "Doc_LayoutSelective : slides : Doc_Layout : layout name". True removes the
        ' Doc_LayoutSelective text and returns the slide list, False the layout name after the last
        ' " : ".
        If bBefore Then
            Dim textHelp As String = Replace(text, ResourceStrings.Doc_LayoutSelective, "")
            ' Example: " : 1-3, 5 : <Doc_Layout> : Blank" after the Replace splits into "", "1-3,
            ' 5", the Doc_Layout text and "Blank", and element 1 is returned.
            textOut = Trim(Split(textHelp, " : ")(1))
        Else
            ' Example: for a 30-character entry whose last " : " starts at index 22, Right takes
            ' 30 - 22 - 3 = 5 characters, "Blank". The text argument is read but never changed.
            textOut = Trim(Microsoft.VisualBasic.Right(text, Len(text) - text.LastIndexOf(" : ") - 3))
        End If

        Return textOut

    End Function

    Private Sub ExtractSelNumbers(ByRef text As String)

        ' Any failed conversion or empty array access below is skipped and the loop goes on with
        ' the next statement.
        On Error Resume Next

        Dim myArr As Array
        Dim MyArrC As Array
        Dim x As Integer = 0
        Dim sItem As String
        Dim LoAr As Long
        Dim LoArUb As Integer
        Dim OutputText As String

        ' Example: "1-3, 5" becomes "1-3,5", then "1,2,3,5". A range whose start exceeds its end,
        ' or that holds no numbers, adds nothing, and an empty input ends as an empty string.
        text = Trim(text)
        text = Replace(text, " ", "")

        ' Commas split the list into items. Spaces were removed above, so "1 - 3" is handled like
        ' "1-3".
        myArr = Split(text, ",", , vbTextCompare)

        Dim i As Integer
        Dim lastvalue As Integer

        LoArUb = myArr.Length
        While x <> LoArUb
            sItem = myArr(x)
            If (sItem.Contains("-")) Then
                ' Only the first two parts of a range are used. "2-4-9" expands as 2 to 4.
                MyArrC = Split(sItem, "-", , vbTextCompare)
                i = MyArrC(0)
                lastvalue = MyArrC(1)
                ' A start or end that is no number would keep the value of an earlier item.
                If Not (IsNumeric(MyArrC(0)) AndAlso IsNumeric(MyArrC(1))) Then i = 1 : lastvalue = 0

                While i <= lastvalue
                    OutputText = OutputText & i.ToString & ","
                    i = i + 1

                End While

            Else
                ' Single items are copied as they stand. A non-numeric item is dropped later by
                ' performLayoutSelective.
                OutputText = OutputText & sItem & ","

            End If

            x = x + 1

        End While

        ' Every number was appended with a trailing comma, so the last comma is cut off. Example:
        ' "1,2,3,5," becomes "1,2,3,5".
        If (OutputText.EndsWith(",")) Then

            LoAr = OutputText.Length - 1
            OutputText = (Microsoft.VisualBasic.Left(OutputText, LoAr))

        End If

        text = OutputText


    End Sub

    ''' <summary>
    ''' Tags each listed slide with layout under Layout-Default. The range check skips 0 and numbers
    ''' above the slide count. An item that is no number stays 0 under On Error Resume Next.
    ''' </summary>
    Private Sub performLayoutSelective(ByVal x As String, ByRef layout As String)

        Dim myArr As Array

        ' The input is the comma list built by ExtractSelNumbers.
        myArr = Split(x, ",", , vbTextCompare)

        Dim value As Integer = 0
        Dim slideNumber As Integer = 1
        Dim LoArUb As Integer

        LoArUb = myArr.Length

        On Error Resume Next

        While value <> LoArUb

            ' The reset to 0 keeps a failed conversion from reusing the previous slide number.
            slideNumber = 0
            slideNumber = myArr(value)

            If Not (slideNumber = 0) Then  ' slide 0 is not permitted in PPT

                ' Slides counts from 1, so "less than Count + 1" accepts numbers 1 to Count.
                If (slideNumber < PPT_Doc.Slides.Count + 1) Then 'prevent out of Range

                    PPT_Doc.Slides(slideNumber).Tags.Add("Layout-Default", layout)

                End If

            End If

            value = value + 1

        End While


    End Sub

End Class
