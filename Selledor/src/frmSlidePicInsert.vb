Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Resources.ResourceStrings

''' <summary>
''' Inserts the picture files of a folder at the end of the active presentation, one new slide for
''' each, embedded, linked, or linked and saved with the presentation.
''' </summary>
Public Class frmSlidePicInsert
    Inherits PlainDialog

    ''' <summary>
    ''' Read once when the form is built, so pre stays the presentation that was active then. Slides
    ''' go into it, and Browse starts in its folder.
    ''' </summary>
    Dim app As PowerPoint.Application = Globals.ThisAddin.Application
    Dim pre As PowerPoint.Presentation = app.ActivePresentation
    Friend TextBox3 As New TextBox With {.Location = New Point(12, 28), .Width = 300}
    Friend WithEvents Button1 As New Button With {.Text = "Browse...", .Location = New Point(320, 26), .AutoSize = True}
    Friend EmbedButton As New RadioButton With {.Text = "Embed in file", .Checked = True, .Location = New Point(10, 20), .Width = 100}
    Friend LinkButton As New RadioButton With {.Text = "Link only", .Location = New Point(112, 20), .Width = 86}
    Friend LinkSaveButton As New RadioButton With {.Text = "Link and save in file", .Location = New Point(200, 20), .Width = 140}
    Friend ProgressBar1 As New ProgressBar With {.Location = New Point(12, 120), .Width = 396}
    Friend MsgText As New Label With {.Location = New Point(12, 150), .Size = New Size(396, 20), .Text = ForHelp, .ForeColor = Color.Blue}
    Friend WithEvents PictureBox1 As New PictureBox With {.Image = Selledor__Small2, .SizeMode = PictureBoxSizeMode.Zoom, .Location = New Point(368, 64), .Size = New Size(40, 40)}
    Friend WithEvents OK_Button, Cancel_Button As Button

    Public Sub New()
        Text = "Insert Pictures"
        ClientSize = New Size(420, 215)
        Cancel_Button = AddButton("Cancel", DialogResult.Cancel)
        OK_Button = AddButton("OK")
        CancelButton = Cancel_Button
        AcceptButton = OK_Button
        Dim GroupBox2 As New GroupBox With {.Text = "Insert as", .Location = New Point(12, 58), .Size = New Size(346, 50)}
        GroupBox2.Controls.AddRange({EmbedButton, LinkButton, LinkSaveButton})
        Controls.AddRange({New Label With {.Text = "Picture folder:", .Location = New Point(12, 8), .AutoSize = True}, TextBox3, Button1, GroupBox2, ProgressBar1, MsgText, PictureBox1})
    End Sub

    Private Sub frmSlidePicInsert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        app.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Try
            ' Trailing backslashes are removed so exactly one is added when each path is rebuilt
            ' below: "C:\Pics\" becomes "C:\Pics", then "C:\Pics\a.png".
            Dim folder = TextBox3.Text.TrimEnd("\"c)
            ' A blank or missing folder gives an empty list instead of an exception. Only files
            ' directly in the folder are read, and the extension test ignores case. Only bare
            ' names are kept, sorted with the default string comparison, which sets the slide
            ' order.
            Dim pics = If(folder = "" OrElse Not IO.Directory.Exists(folder), {}, IO.Directory.GetFiles(folder)).Select(Function(f) IO.Path.GetFileName(f.Replace("\", "/"))).
                Where(Function(f) {".bmp", ".emf", ".gif", ".jpg", ".png", ".tif"}.Contains(IO.Path.GetExtension(f).ToLower())).OrderBy(Function(f) f).ToList()
            If pics.Count = 0 Then
                Beep()
                MsgText.Text = frmLinkLblText1
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            ' Embed: not linked, saved with the document; Link only: linked, not saved.
            Dim link = If(EmbedButton.Checked, MsoTriState.msoFalse, MsoTriState.msoTrue)
            ' Link and save in file is the case neither test picks out, so it gets link True and
            ' save True.
            Dim save = If(LinkButton.Checked, MsoTriState.msoFalse, MsoTriState.msoTrue)
            For i = 1 To pics.Count
                ' Inserting at Count + 1 appends each slide after the current last one, so the
                ' pictures keep their sorted order.
                Dim sld = pre.Slides.Add(pre.Slides.Count + 1, PowerPoint.PpSlideLayout.ppLayoutBlank)
                ' A width and height of -1 keep the picture's own size, placed at the top-left
                ' corner, and the file name becomes the shape's alternative text.
                sld.Shapes.AddPicture(folder & "\" & pics(i - 1), link, save, 0, 0, -1, -1).AlternativeText = pics(i - 1)
                ' Integer division keeps the value in 0..100, and the last picture always gives
                ' 100; with 3 pictures the bar reads 33, 66, 100.
                ProgressBar1.Value = 100 * i \ pics.Count
                ' The loop runs on the UI thread, so the form is repainted here, or the bar would
                ' not move until the end.
                Me.Refresh()
            Next

            MsgText.Text = frmInsertMsg1
            MsgText.ForeColor = Color.Blue
            Cancel_Button.Focus()
            ' Disabling OK stops a second click from appending the same pictures again.
            OK_Button.Enabled = False
            Beep()
            Me.Refresh()
        Catch ex As Exception
            MsgText.Text = cMsg_ActionFailed & ": " & ex.Message
            MsgText.ForeColor = Color.Red
            Beep()
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim fdlg = app.FileDialog(MsoFileDialogType.msoFileDialogFolderPicker)
        fdlg.InitialFileName = pre.Path
        fdlg.AllowMultiSelect = False
        ' Show returns -1 when a folder is chosen, and with single selection the folder is item 1.
        ' Cancelling leaves the box as it was.
        If fdlg.Show = -1 Then TextBox3.Text = fdlg.SelectedItems.Item(1)
        OK_Button.Focus()
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim help As New frmHelp
        help.Text = rLbl_Group6 & " > " & Text
        help.RichTextBox1.Text = "Insert Pictures adds the picture files of a folder (BMP, EMF, GIF, JPG, PNG, TIF) at the end of the presentation, one new slide for each picture, in name order." & vbLf & vbLf &
            "1. Enter the folder, or click Browse to choose it." & vbLf & "2. Choose how to insert the pictures: Embed in file (a copy is kept in the presentation), Link only (the presentation shows the file), or Link and save in file (linked, and a copy kept)." & vbLf & "3. Click OK."
        help.Show()
    End Sub
End Class
