' Relinks linked pictures in the active PowerPoint presentation, optionally pointing them at a new
' folder and replacing them with freshly inserted embedded or linked copies. On load CountPics
' writes linked and embedded totals into two labels. The OK handler reads the linked total to pace
' the progress bar, walks the chosen slides and hands each linked picture to FixLinkedImages,
' which advances the shared counters, rewrites the link path and may swap the shape. Failures turn
' MsgText red, and the OK handler checks that colour to decide whether to show the success text.
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Office.Core.MsoShapeType
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports System.ComponentModel
Imports System.IO
Imports Resources.ResourceStrings
Imports System.Windows.Forms.ToolTip
Imports System.Windows.Forms

Public Class frmSlidePicLink

    ''' <summary>
    ''' Both are read once when the form is created, so the dialog works on whichever presentation
    ''' was active at that moment.
    ''' </summary>
    Dim app As PowerPoint.Application = Globals.ThisAddin.Application
    Dim pre As PowerPoint.Presentation = Globals.ThisAddin.Application.ActivePresentation

    ''' <summary>
    ''' These four counters are reset by OK_Button_Click and advanced by FixLinkedImages for each
    ''' picture.
    ''' </summary>
    Dim LinkedPicNumber As Integer = 0
    Dim LinkedPicTotal As Integer = 0
    Dim ProgressValue As Integer = 0
    Dim PrgInc As Integer = 0
    Dim picLeft As Single
    Dim picTop As Single
    Dim ShortFileName As String = Nothing
    Dim newFlNm As String = Nothing
    Dim UseText As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Try
            If CheckBox1.Checked = True Then
                ' The folder is rejected if it is empty, begins with "Ext:" or ends with ":None".
                ' Otherwise a trailing backslash is added so FixLinkedImages can append a bare
                ' file name to it.
                If Me.TextBox3.Text = Nothing Or Me.TextBox3.Text.StartsWith("Ext:") Or Me.TextBox3.Text.EndsWith(":None") Then
                    Beep()
                    MsgText.Text = frmLinkLblText1
                    MsgText.ForeColor = Color.Red
                    Return
                Else
                    If Not Me.TextBox3.Text.EndsWith("\") Then
                        Me.TextBox3.Text = Me.TextBox3.Text & "\"
                    End If
                End If
            End If

            ' In VB a String compared to Nothing is also true for an empty string, so a blank
            ' count stops here before the numeric test below.
            If cntLinked.Text = Nothing Then
                Beep()
                MsgText.Text = frmLinkLblText1
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            MsgText.Text = Nothing
            MsgText.ForeColor = Color.Blue
            If cntLinked.Text = 0 Then
                Beep()
                MsgText.Text = frmLinkLblText2
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            LinkedPicTotal = cntLinked.Text
            ' PrgInc is the picture number at which the bar next gains 10. For 30 pictures it
            ' starts at 3, so the bar moves at 3, 6 and on to 27, and the last picture sets 100.
            ' With 10 or fewer it equals the total, so the bar stays at 2 until the final picture.
            If LinkedPicTotal > 10 Then
                PrgInc = CInt(LinkedPicTotal / 10)
            Else : PrgInc = LinkedPicTotal
            End If

            LinkedPicNumber = 0
            ProgressValue = 0
            MsgText.ForeColor = Color.Blue
            Me.ProgressBar1.Value = 2
            Me.Refresh()

            ' Determine if we are doing all slides or selective slides
            Dim pSlideRange As PowerPoint.SlideRange
            If RadioButton2.Checked Then
                pSlideRange = app.ActiveWindow.Selection.SlideRange
            Else
                pSlideRange = pre.Slides.Range
            End If

            For Each sld As PowerPoint.Slide In pSlideRange
                ' Shapes are walked from the highest index down because FixLinkedImages may delete
                ' the current shape and append a new one. Lower indices still to visit keep their
                ' positions, and the appended shape is never revisited.
                For shpNmbr As Integer = sld.Shapes.Count To 1 Step -1
                    Dim shp As PowerPoint.Shape = sld.Shapes.Item(shpNmbr)

                    If shp.Type = Microsoft.Office.Core.MsoShapeType.msoLinkedPicture Then
                        FixLinkedImages(sld, shp)

                    ElseIf shp.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then
                        ' Uses the same placeholder test as CountPics, so the pictures handled
                        ' here match LinkedPicTotal and the bar can reach 100.
                        If shp.PlaceholderFormat.ContainedType = MsoShapeType.msoLinkedPicture Then
                            If shp.HasTextFrame = False Then
                                FixLinkedImages(sld, shp)
                            End If
                        End If
                    End If
                Next shpNmbr
            Next sld

            CountPics()


            ' A picture that failed has left its message in red.
            If MsgText.ForeColor <> Color.Red Then MsgText.Text = frmInsertMsg1
            Me.cntLinked.Select()
            Me.Cancel_Button.Focus()
            ' OK stays disabled after a run, so another run needs the dialog opened again.
            Me.OK_Button.Enabled = False
            Beep()
            Me.Refresh()


        Catch ex As Exception
            MsgText.Text = frmLinkLblText4
            MsgText.ForeColor = Color.Red
            Beep()
            Me.Refresh()

        End Try
    End Sub


    ''' <summary>
    ''' shp is ByRef, so when a replacement picture is added the caller's variable ends up referring
    ''' to the new shape.
    ''' </summary>
    Public Sub FixLinkedImages(ByVal sld As PowerPoint.Slide, ByRef shp As PowerPoint.Shape)
        Dim IndxNum As Integer = 0  ' Index to start of file name minus the path
        Try
            LinkedPicNumber = LinkedPicNumber + 1
            ' The last picture always forces 100. Otherwise the bar steps by 10 when the count
            ' reaches PrgInc, which then moves on by a tenth of the total. PrgInc is an Integer,
            ' so with 25 pictures 2 + 2.5 rounds to even as 4, and the cap at 100 catches any
            ' overshoot.
            If LinkedPicNumber = LinkedPicTotal Then
                ProgressValue = 100
                Me.ProgressBar1.Value = ProgressValue
            ElseIf LinkedPicNumber = PrgInc Then
                ProgressValue = ProgressValue + 10
                PrgInc = PrgInc + LinkedPicTotal / 10
                If ProgressValue > 100 Then ProgressValue = 100
                Me.ProgressBar1.Value = ProgressValue ' Shows progress on the Progress Bar
            End If

            ' LastIndexOf gives -1 when the path has no backslash, and Remove(0, 0) then keeps the
            ' whole name. For "C:\a\pic.png" the index is 4 and the result is "pic.png".
            IndxNum = shp.LinkFormat.SourceFullName.LastIndexOf("\")
            ShortFileName = shp.LinkFormat.SourceFullName.Remove(0, IndxNum + 1)

            ' Without a new folder the source is set to its current value, and Update still
            ' refreshes the picture from that file.
            If CheckBox1.Checked = True Then
                newFlNm = Me.TextBox3.Text & ShortFileName
            Else : newFlNm = shp.LinkFormat.SourceFullName
            End If

            shp.LinkFormat.SourceFullName = newFlNm
            shp.LinkFormat.Update()

            If CheckBox2.Checked = True Then
                ' The old picture is deleted only once its replacement has been added, so a failed
                ' add keeps it. Width and height of -1 give the picture its own size, not the
                ' previous one.
                picLeft = shp.Left
                picTop = shp.Top
                Dim oldShp As PowerPoint.Shape = shp

                ' AddPicture takes LinkToFile and then SaveWithDocument. Embedding saves without a
                ' link, link-and-save does both, and link keeps the link without saving.
                If EmbedButton.Checked = True Then
                    shp = sld.Shapes.AddPicture(newFlNm, MsoTriState.msoFalse, MsoTriState.msoTrue, picLeft, picTop, -1, -1)
                    shp.AlternativeText = ShortFileName
                ElseIf LinkSaveButton.Checked = True Then
                    shp = sld.Shapes.AddPicture(newFlNm, MsoTriState.msoTrue, MsoTriState.msoTrue, picLeft, picTop, -1, -1)
                    shp.AlternativeText = ShortFileName
                ElseIf LinkButton.Checked = True Then
                    shp = sld.Shapes.AddPicture(newFlNm, MsoTriState.msoTrue, MsoTriState.msoFalse, picLeft, picTop, -1, -1)
                    shp.AlternativeText = ShortFileName
                End If
                ' If no option is checked, shp is still the old shape, and this identity test
                ' keeps it from being deleted.
                If shp IsNot oldShp Then oldShp.Delete()
            End If

        Catch ex As Exception
            ' The error is shown but not rethrown, so the OK loop goes on to the next picture.
            MsgText.Text = frmLinkLblText5
            MsgText.ForeColor = Color.Red
            Beep()
            Me.Refresh()
        End Try

    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The folder picker opens at the presentation's own folder. Show returns -1 when a folder
        ' is chosen, and SelectedItems is 1-based.
        Dim sPath As String = app.ActivePresentation.Path

        Dim fdlg As Microsoft.Office.Core.FileDialog
        fdlg = app.FileDialog(Microsoft.Office.Core.MsoFileDialogType.msoFileDialogFolderPicker)
        fdlg.InitialFileName = sPath
        fdlg.AllowMultiSelect = False
        If fdlg.Show = -1 Then
            TextBox3.Text = fdlg.SelectedItems.Item(1)
        Else
            Me.Show()
        End If
        fdlg = Nothing
        Me.OK_Button.Focus()
    End Sub

    Private Sub frmSlidePicLink_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CountPics()
        If cntLinked.Text > 0 Then
            EmbedButton.Checked = True
        End If

        ' The selected-slides option later reads its slide range from this window's selection.
        app.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal
        If cntLinked.Text > 0 Then
            MsgText.Text = ForHelp
            MsgText.ForeColor = Color.Blue
        Else : MsgText.Text = frmLinkLblText2 & " " & ForHelp
            MsgText.ForeColor = Color.Red
            Beep()
        End If

        ' Folder and replacement controls start disabled, and the two checkbox handlers enable
        ' them.
        Button1.Enabled = False
        TextBox3.Enabled = False
        GroupBox2.Enabled = False
    End Sub

    ''' <summary>
    ''' Counts across every slide, whatever slide choice the dialog shows. A placeholder counts only
    ''' when it contains a picture and has no text frame. The linked total written to cntLinked is
    ''' what OK_Button_Click reads as LinkedPicTotal.
    ''' </summary>
    Private Sub CountPics()
        Dim LinkCount As Integer = 0 ' Counts linked pictures in the presentation
        Dim EmbedCount As Integer = 0 ' Counts embedded pictures in the presentation

        For Each sld As PowerPoint.Slide In pre.Slides
            For Each shp As Microsoft.Office.Interop.PowerPoint.Shape In sld.Shapes

                If shp.Type = Microsoft.Office.Core.MsoShapeType.msoLinkedPicture Then ' Check for a linked picture shape.
                    LinkCount = LinkCount + 1
                ElseIf shp.Type = Microsoft.Office.Core.MsoShapeType.msoPicture Then
                    EmbedCount = EmbedCount + 1
                ElseIf shp.Type = Microsoft.Office.Core.MsoShapeType.msoPlaceholder Then

                    If shp.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoLinkedPicture Then
                        If shp.HasTextFrame = False Then
                            LinkCount = LinkCount + 1
                        End If
                    ElseIf shp.PlaceholderFormat.ContainedType = Microsoft.Office.Core.MsoShapeType.msoPicture Then
                        If shp.HasTextFrame = False Then
                            EmbedCount = EmbedCount + 1
                        End If
                    End If
                End If
            Next
        Next

        cntEmbedded.Text = EmbedCount.ToString()
        cntLinked.Text = LinkCount.ToString()

    End Sub

    ''' <summary>
    ''' The folder box and browse button are usable only while CheckBox1 is checked, the same flag
    ''' FixLinkedImages tests when it builds the new path.
    ''' </summary>
    Private Sub CheckBox1_CheckChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox3.Enabled = True
            MsgText.Text = frmLinkLblText6
            Button1.Enabled = True
        Else : TextBox3.Enabled = False
            MsgText.Text = ""
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' GroupBox2 is usable only while CheckBox2 is checked, the same condition under which
    ''' FixLinkedImages replaces pictures.
    ''' </summary>
    Private Sub CheckBox2_CheckChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            GroupBox2.Enabled = True

        Else
            GroupBox2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the help text in a separate non-modal form whose title joins two resource strings.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim fhelp As New frmHelp
        fhelp.Text = rLbl_Group6 & " " & rLbl_Link_Button

        fhelp.RichTextBox1.Text = frmSlidePicLink_Help  'Help Form (RichText form
        fhelp.Show()
    End Sub
End Class
