Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports System.Linq
Imports Resources

''' <summary>
''' Dialog that applies one Word proofing language to text, tables and grouped shapes on all slides
''' or on the selected slides.
''' </summary>
Public Class frmSlideLanguage
    ' Adjusted languages on individual slides to current default language

    ' Local variables
    Dim PPApp As PowerPoint.Application = Globals.ThisAddin.Application
    Dim WordApplication As Word.Application
    Dim Pres As PowerPoint.Presentation = PPApp.ActivePresentation
    Dim CreatedApp As Boolean
    Dim MyLanguage As Microsoft.Office.Core.MsoLanguageID
    Dim Slotting(999, 0, 1) As String
    Dim LangArray(999) As String
    Dim flagSmartArt As Boolean
    Dim SmartArtMessage As String

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If List_Languages.SelectedItems.Count = 0 Then
            Beep()
            MsgText.Text = Error_NothingSelected
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If

        ' Local variables
        Dim ll As Word.Language
        Dim sld As PowerPoint.Slide
        Dim sldrg As PowerPoint.SlideRange

        If Button_All.Checked Then
            sldrg = Pres.Slides.Range
        Else
            sldrg = ppApp.ActiveWindow.Selection.SlideRange
        End If

        If sldrg.Count = 0 Then
            Beep()
            MsgText.Text = Error_NothingSelected
            MsgText.ForeColor = Color.Red
            Exit Sub
        End If
        MsgText.ForeColor = Color.Blue
        MsgText.Text = ""

        ' Which language?
        For Each ll In WordApplication.Languages
            ' Matches on the localized name, the same text the list shows. The first match wins
            ' and also becomes the presentation default. If nothing matches, MyLanguage keeps its
            ' previous value.
            If (ll.NameLocal = List_Languages.SelectedItem) Then
                MyLanguage = ll.ID
                ppApp.ActivePresentation.DefaultLanguageID = MyLanguage
                Exit For
            End If
        Next ll

        ' Selecting each slide in the loop below changes the window selection, so the chosen
        ' slides are marked with tags first.
        If Button_Selective.Checked Then TagSelectedSlides(sldrg)

        ppApp.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewSlide 'Shapes needs to be in slide view to allow select

        ' Process
        For Each sld In Pres.Slides
            sld.Select()
            If Button_All.Checked Then
                ' The loop runs on the UI thread, so Refresh is needed for the progress text to
                ' repaint.
                MsgText.Text = sldText & " " & CStr(sld.SlideNumber)
                Me.Refresh()
                UpdateSlideLanguage(sld)
            ElseIf (sld.Tags.Item(cmtextTag) = cmTagYes) Then
                ' The tag is removed as each slide is processed, so no marks remain afterwards.
                sld.Tags.Delete(cmTextTag)
                MsgText.Text = sldText & " " & CStr(sld.SlideNumber)
                Me.Refresh()
                UpdateSlideLanguage(sld)
            End If
        Next sld
        Pres.Slides(1).Select() ' Return selection

        ' Advise is SmartArt present that cannot be changed
        If flagSmartArt Then
            MessageBox.Show(frmSlideLanguage_SmartArt & vbCrLf & SmartArtMessage, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        'Tidy up
        ppApp.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal 'If already in normal view, the screen is refreshed
        ' OK is disabled after one run, so flagSmartArt and SmartArtMessage never carry over into
        ' a second pass.
        OK_Button.Enabled = False
        Cancel_Button.Text = cMsg_Close
        Cancel_Button.Focus()
        MsgText.Text = cMsg_ActionSuccessful
        MsgText.ForeColor = Color.Blue
        Beep()
        Me.Refresh()
    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub frmSlideLanguage_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Quits Word only if this dialog started it, whether closed by its button or its title
        ' bar. An instance that was already running stays open.
        If CreatedApp Then WordApplication.Quit()
    End Sub


    Private Sub frmSlideLanguage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Local variables
        Dim prgress As frmProgress
        Dim ll As Word.Language
        Dim i As Integer

        'Assume OK
        MsgText.Text = ForHelp

        ' Will attempt to use existing instance of Word, failing which, open another
        ' Collect 'Languages' deal with 'None' or 'Spell only' langages,by id
        ' Defined as 0 (zero), disregard 65535 as “No Proofing”.

        On Error GoTo ErrorCatch

        ' A running Word is attached to. Otherwise a hidden instance is started and CreatedApp is
        ' set, so that only this instance is quit later.
        If Process.GetProcessesByName("WINWORD").Count > 0 Then
            WordApplication = Runtime.InteropServices.Marshal.GetActiveObject("Word.Application")
            WordApplication.Visible = True
        Else
            prgress = New frmProgress
            prgress.Label1.Text = frmSlideLanguage_Obtain
            prgress.Show()
            WordApplication = New Word.Application   ' Use New instance
            WordApplication.Visible = False
            CreatedApp = True
            prgress.Close()
            prgress = Nothing ' Close progress message but allow Help to refer to group of buttons
        End If

        i = 0
        ' From here on, errors skip the failing statement, so ErrorCatch only handles failures
        ' while attaching to or starting Word.
        On Error Resume Next
        For Each ll In WordApplication.Languages
            If ll.ID <> False Then LangArray(i) = ll.NameLocal
            i += 1
            If i > 999 Then Exit For
        Next ll
        Array.Sort(LangArray)

        For i = 0 To 999
            If Not LangArray(i) = "" Then List_Languages.Items.Add(LangArray(i))
        Next i
        Exit Sub

ErrorCatch:     ' Only a problem if no 'language' available
        MessageBox.Show(Err.Description, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Err.Clear()
    End Sub


    Private Sub Button_All_CheckedChanged(sender As Object, e As EventArgs) Handles Button_All.CheckedChanged
        ' If it has just been turned on, ensure that the other is off.
        ' If it is turned off automatically turn other on (see previous routine)
        If Button_All.Checked Then Button_Selective.Checked = False
    End Sub


    Private Sub Button_Selective_CheckedChanged(sender As Object, e As EventArgs) Handles Button_Selective.CheckedChanged
        ' If it has just been turned on, ensure that the other is off.
        ' If it is turned off automatically turn other on (see previous routine)
        If Button_Selective.Checked Then Button_All.Checked = False
    End Sub


    Private Sub TagSelectedSlides(ByVal selection As PowerPoint.SlideRange)
        'Use even if only one slide selected
        Dim SlideIdx As Integer = 0
        Dim SlideTotal As Integer

        'Tag every slide as no
        SlideTotal = Pres.Slides.Count
        For SlideIdx = 1 To SlideTotal
            ' Old tags are cleared first, so marks left by an earlier run cannot pull in
            ' unselected slides.
            Pres.Slides(SlideIdx).Tags.Delete(cmtextTag) ' Ignore errors if not already there
        Next SlideIdx

        'Now tag selected slides
        SlideTotal = selection.Count
        For SlideIdx = 1 To SlideTotal
            selection(SlideIdx).Tags.Add(cmtextTag, cmTagYes)
        Next SlideIdx
    End Sub


    Private Sub UpdateSlideLanguage(ByRef sldRef As PowerPoint.Slide)
        Dim shp As PowerPoint.Shape
        Dim ItemIndex = 0
        Dim Row = 0
        Dim Col As Integer = 0
        Dim ShapeName As String = Nothing

        ' Track through all shapes and amend to the selected language
        Try
            For Each shp In sldRef.Shapes
                ' Date and slide-number placeholders are recognized by name prefix and left
                ' unchanged.
                If Not (((shp.Name).StartsWith(ppt_DatePlaceholder) = True) Or ((shp.Name).StartsWith(ppt_SlideNbrPlaceholder) = True)) Then
                    ShapeName = shp.Name   ' Use to identify specific shape causing problems
                    If (shp.HasTextFrame = True) Then
                        If shp.TextFrame.HasText = True Then
                            If Not (shp.TextFrame.TextRange.Text = "") Then
                                shp.TextFrame.TextRange.Select()
                                shp.TextFrame.TextRange.LanguageID = MyLanguage
                                ppApp.ActiveWindow.Selection.Unselect()
                            End If
                        End If
                    ElseIf ((shp.Type = Core.MsoShapeType.msoTable) OrElse (shp.HasTable = True)) Then
                        For Row = 1 To shp.Table.Rows.Count
                            For Col = 1 To shp.Table.Columns.Count
                                If shp.Table.Cell(Row, Col).Shape.HasTextFrame Then
                                    shp.Table.Cell(Row, Col).Shape.TextFrame.TextRange.Select()
                                    shp.Table.Cell(Row, Col).Shape.TextFrame.TextRange.LanguageID = MyLanguage
                                    ppApp.ActiveWindow.Selection.Unselect()
                                End If
                            Next Col
                        Next Row

                    ElseIf (shp.Type = Core.MsoShapeType.msoSmartArt) Then
                        'SmartArt - At this time have not found a way of changing language used.
                        ' 2016 (Build 4666.1000, 64-bit Click-to-Run)' does not seem to work nor the SmartArt Formatting (64 bit basic)
                        'All we can do is provide a message about the slide needing attention
                        If PPApp.Version = "16.0" Then
                            If flagSmartArt = False Then
                                ' Builds one list of slide numbers. For SmartArt on slides 3 and 5
                                ' this gives sldText & " 3, 5".
                                SmartArtMessage = sldText & " " & sldRef.SlideNumber.ToString
                            Else
                                SmartArtMessage &= ", " & sldRef.SlideNumber.ToString
                            End If
                            flagSmartArt = True
                        Else
                            ' Can Change SmartArt in an earlier version(e.g. 14.0 without issue
                            If Not (shp.GroupItems Is Nothing) Then     'Likely SmartArt
                                If shp.GroupItems.Count > 0 Then
                                    shp.Select(Core.MsoTriState.msoTrue)
                                    For ItemIndex = 1 To shp.GroupItems.Count
                                        ' includes blanks, and except for first item, will cause error
                                        If Not (shp.GroupItems.Item(ItemIndex).HasTextFrame = Core.MsoTriState.msoFalse) Then
                                            If Not (shp.GroupItems.Item(ItemIndex).TextFrame.HasText = Core.MsoTriState.msoFalse) Then
                                                shp.GroupItems.Item(ItemIndex).Select(Core.MsoTriState.msoTrue)
                                                ' The language is set through the item just
                                                ' selected, reached via the current selection's
                                                ' group items.
                                                PPApp.ActiveWindow.Selection.ShapeRange.Item(1).GroupItems.Item(ItemIndex).TextFrame.TextRange.LanguageID = MyLanguage
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' One failing shape ends the rest of that slide, but later slides are still processed.
            ' ShapeName holds the name of the last shape reached.
            MessageBox.Show(ShapeName & Space(4) & ex.Message, frmExtText4, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim help As New frmHelp
        help.Text = rLbl_Group5 & " - " & rLbl_Lang_Button
        help.RichTextBox1.Text = frmSlideLanguage_Help
        help.Show()
    End Sub
End Class
