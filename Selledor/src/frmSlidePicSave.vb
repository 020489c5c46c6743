' Exports parts of the active presentation as numbered image files into a subfolder beside the
' saved presentation: whole slides, or the pictures, tables, charts or SmartArt on them. The
' caller sets extType before the form loads, and extType picks both the default file name and
' which export routine the OK handler calls for each slide. The OK handler checks the inputs,
' creates the folder and writes the chosen format into the shared wrdDocs fields. In selective
' mode it marks the chosen slides with a PICSAVE tag, then walks every slide and sends each
' qualifying one to an export routine. All export routines share PictureLoopCount, so file numbers
' keep rising across slides from the number the user typed.
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Win32

Public Class frmSlidePicSave

    ''' <summary>
    ''' These are read when the form is constructed, so the form works on the presentation that was
    ''' active at that moment, even if another becomes active while it is open.
    ''' </summary>
    Private PowerPointApp As PowerPoint.Application = Globals.ThisAddin.Application
    Private tPresentation As PowerPoint.Presentation = PowerPointApp.ActivePresentation
    Private PresSave As PowerPoint.Presentation
    Private CellPosY As Integer = 0
    Private CellPosX As Integer = 0
    Private ShapeCount As Integer = 0
    Private SlideCount As Integer = 0
    Private PictureNumber As Integer
    ''' <summary>
    ''' Number to give the next exported file. It is set from the number box at the start of each
    ''' run and raised by one after every file any export routine writes.
    ''' </summary>
    Private PictureLoopCount As Integer

    ''' <summary>
    ''' Two-digit (or wider) text form of PictureLoopCount, rebuilt just before each export and
    ''' placed between the file name and the extension.
    ''' </summary>
    Private FileNumber As String = Nothing
    ''' <summary>
    ''' Starts as the presentation's folder. The OK handler replaces it with the target subfolder
    ''' ending in a backslash, which every export routine joins directly to the file name.
    ''' </summary>
    Private NewFilePath As String = tPresentation.Path
    ''' <summary>
    ''' Expected values are "Slide", "Image", "Table", "Chart" and "SmartArt". Load uses it for the
    ''' default file name and format, and the slide loop uses it to choose an export routine.
    ''' </summary>
    Public extType As String = Nothing

    ' **********************************************************************************
    ' Constructor
    ' **********************************************************************************
    Public Sub New()

        Me.InitializeComponent()

    End Sub

    ' **********************************************************************************
    ' Do the slide extract
    ' **********************************************************************************
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim pSlide As PowerPoint.Slide
        Dim pSlideRange As PowerPoint.SlideRange = Nothing

        ' All checks, the registry write and every export run inside this Try. Any exception jumps
        ' to the Catch, which skips the slide-1 selection, the return to normal view and the
        ' disabling of OK.
        Try
            ' -------------------------------------------------------------
            ' Check out the data entered on the form
            '    (1) Both slides and data must be entered
            '    (2) Both folder and filename must be good names
            ' -------------------------------------------------------------
            ' Are there any slides to save?
            If tPresentation.Slides.Count = 0 Then
                Beep()
                MsgText.Text = Resources.ResourceStrings.Error_NothingToExtract
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            ' Must have a folder name
            If zFolderName.Text = Nothing OrElse FilenameIsOK(zFolderName.Text) = False Then
                Beep()
                MsgText.Text = Resources.ResourceStrings.frmPicSaveText1
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            ' Must have a slide name
            If zFileName.Text = Nothing OrElse FilenameIsOK(zFileName.Text) = False Then
                Beep()
                MsgText.Text = Resources.ResourceStrings.frmPicSaveText2
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            ' Must have a number
            If zPicNumber.Text = Nothing Or IsNumeric(zPicNumber.Text) = False Then
                Beep()
                MsgText.Text = Resources.ResourceStrings.frmPicSaveText3
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            ' -------------------------------------------------------------
            ' Make/open the folder to store the pictures
            ' -------------------------------------------------------------

            ' If the presentation has not yet be saved, there is no path

            If NewFilePath = Nothing Then
                ' Reached when the folder path captured at construction is empty. The Nothing
                ' comparison above is true for an empty string as well as for Nothing.
                Beep()                                                ' alert the user
                MsgText.Text = Resources.ResourceStrings.frmPicSaveText4
                MsgText.ForeColor = Color.Red
                Exit Sub
            Else
                ' Example: a presentation in C:\Decks with folder "Pics" gives C:\Decks\Pics\, so
                ' the file "Slide" numbered 3 as PNG becomes C:\Decks\Pics\Slide03.png.
                NewFilePath = tPresentation.Path & "\" & zFolderName.Text & "\"
                ' Directory.CreateDirectory also creates any missing intermediate folders, so a
                ' nested entry such as "Out\Pics" works in one call.
                If Not IO.Directory.Exists(NewFilePath) Then
                    IO.Directory.CreateDirectory(NewFilePath)
                End If
            End If

            ' Set registry in case of workbook ++ event
            If ThisAddin.ProductIsLicensed Then
                ' The key path is built from the running PowerPoint version between two ThisAddin
                ' constants. The DWORD is written on every OK click before any export, with one
                ' value when licensed and another when not.
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & PowerPointApp.Version & ThisAddin.HKEY_CU_PPT, "SavePic", 300, RegistryValueKind.DWord)
            Else
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & PowerPointApp.Version & ThisAddin.HKEY_CU_PPT, "SavePic", 96, RegistryValueKind.DWord)
            End If


            ' Export format, file extension and filter name
            If BmpOption.Checked Then
                ' The option buttons share one group box, so exactly one is checked and only one
                ' of these blocks runs. TIF is checked by default for slides; for the shape
                ' commands PNG is checked and TIF is off.
                wrdDocs.extFormat = PowerPoint.PpShapeFormat.ppShapeFormatBMP
                wrdDocs.extFormatName = ".bmp"
                wrdDocs.strFormat = "Windows Bitmap"
            End If
            If EmfOption.Checked Then
                wrdDocs.extFormat = PowerPoint.PpShapeFormat.ppShapeFormatEMF
                wrdDocs.extFormatName = ".emf"
                wrdDocs.strFormat = "Enhanced Metafile"
            End If
            If GifOption.Checked Then
                wrdDocs.extFormat = PowerPoint.PpShapeFormat.ppShapeFormatGIF
                wrdDocs.extFormatName = ".gif"
                wrdDocs.strFormat = "CompuServe GIF"
            End If
            If JpgOption.Checked Then
                wrdDocs.extFormat = PowerPoint.PpShapeFormat.ppShapeFormatJPG
                wrdDocs.extFormatName = ".jpg"
                wrdDocs.strFormat = "JPEG File Interchange Format"
            End If
            If fmtPNG.Checked Then
                wrdDocs.extFormat = PowerPoint.PpShapeFormat.ppShapeFormatPNG
                wrdDocs.extFormatName = ".png"
                wrdDocs.strFormat = "Portable Network Graphics"
            End If
            If TifOption.Checked Then
                ' TIF can only be checked when extType is "Slide", because Load disables it
                ' otherwise. ExportTheSlide passes strFormat, not extFormat, so that is the value
                ' it uses here.
                wrdDocs.extFormat = PowerPoint.PpSaveAsFileType.ppSaveAsTIF
                wrdDocs.extFormatName = ".tif"
                wrdDocs.strFormat = "Tagged Image File Format"
            End If

            ' Determine if we are doing all slides or selective slides
            If Button_All.Checked Then
                ' Slides.Range with no argument returns a range holding every slide in the
                ' presentation.
                pSlideRange = tPresentation.Slides.Range
            Else
                ' Uses the slides currently selected in the active window, so selective mode
                ' depends on what the user selected before pressing OK.
                pSlideRange = PowerPointApp.ActiveWindow.Selection.SlideRange
            End If

            ' An empty selection stops here, before any tagging or view change.
            If pSlideRange.Count = 0 Then
                Beep()
                MsgText.Text = Resources.ResourceStrings.Error_NothingSelected
                MsgText.ForeColor = Color.Red
                Exit Sub
            End If

            ' Put a tag on the selected slides
            If Button_Selective.Checked Then
                ' Only selective mode tags slides. In all mode the loop below ignores tags and
                ' handles every slide.
                ClearAndSetTags(pSlideRange)
            End If

            PowerPointApp.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewSlide
            MsgText.Text = Nothing
            MsgText.ForeColor = Color.Blue

            ' Repaints the dialog so the cleared message shows before the export loop, which can
            ' take a while.
            Me.Refresh()

            ' Loop through each slide, then check for pics on the slide
            PictureLoopCount = zPicNumber.Text

            ' Every slide is visited in presentation order. Because PictureLoopCount is never
            ' reset inside the loop, numbering runs on across slides: starting at 1, two pictures
            ' on slide 1 give Image01 and Image02, and one on slide 2 gives Image03.
            For Each pSlide In tPresentation.Slides
                If pSlide.SlideNumber = PictureNumber Then Exit For
                pSlide.Select()

                ' All mode exports from every slide. The Else branch exports only slides tagged by
                ' ClearAndSetTags.
                If Button_All.Checked Then
                    MsgText.Text = Resources.ResourceStrings.sldText & " " & CStr(pSlide.SlideNumber)
                    Me.Refresh()
                    ' An extType outside the five cases exports nothing, and the run still
                    ' finishes with the success message.
                    Select Case extType

                        Case "Slide"
                            Call ExportTheSlide(pSlide)

                        Case "Image"
                            Call Shapes_Pic(pSlide)

                        Case "Table"
                            Call Shapes_Table(pSlide)

                        Case "Chart"
                            Call Shapes_Chart(pSlide)

                        Case "SmartArt"
                            Call Shapes_SmartArt(pSlide)

                    End Select
                Else
                    ' The tag is removed before exporting, so tags set by this run do not remain
                    ' on slides that get processed.
                    If pSlide.Tags.Item("PICSAVE") = "YES" Then
                        pSlide.Tags.Delete("PICSAVE")

                        MsgText.Text = Resources.ResourceStrings.sldText & " " & CStr(pSlide.SlideNumber)
                        Me.Refresh()
                        Select Case extType

                            Case "Slide"
                                Call ExportTheSlide(pSlide)

                            Case "Image"
                                Call Shapes_Pic(pSlide)

                            Case "Table"
                                Call Shapes_Table(pSlide)

                            Case "Chart"
                                Call Shapes_Chart(pSlide)

                            Case "SmartArt"
                                Call Shapes_SmartArt(pSlide)

                        End Select
                    End If

                End If

            Next

            ' -------------------------------------------------------------
            ' Restore environment just as we found it
            ' -------------------------------------------------------------
            tPresentation.Slides.Item(1).Select()
            ' Load switched to normal view when the form opened, so this returns to that view,
            ' with slide 1 selected.
            PowerPointApp.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal

            ' Shown only after the loop completes, because any error jumps straight to the Catch.
            MsgText.Text = Resources.ResourceStrings.frmInsertMsg1
            MsgText.ForeColor = Color.Blue
            Cancel_Button.Focus()
            ' OK stays disabled after a successful run.
            OK_Button.Enabled = False

            Beep()
            Me.Refresh()

        Catch ex As Exception
            ' The message includes the exception text. OK stays enabled so the user can change the
            ' inputs and try again.
            MessageBox.Show("frmSlidePicSave_Err1:  Something went wrong.  Error message is.. " & ex.Message, ThisAddin.ProductName,
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clears the VB Err object so no leftover error state remains after the handled
            ' exception.
            Err.Clear()
            MsgText.Text = Resources.ResourceStrings.cMsg_ActionFailed
        End Try
    End Sub

    ' **********************************************************************************
    ' Cancel button on the form
    ' **********************************************************************************
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Closing the form sets the dialog result to cancel and then hides the form
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' **********************************************************************************
    ' Here on load
    ' **********************************************************************************
    Private Sub frmSlidePicSave_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Puts the window in normal view when the form opens, and the OK handler returns to this
        ' view after a run.
        PowerPointApp.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal

        MsgText.Text = Resources.ResourceStrings.ForHelp
        MsgText.ForeColor = Color.Blue

        ' The default file name is the extType text itself. An extType of Nothing matches no
        ' branch here but still counts as unequal to "Slide" in the check below, so PNG gets
        ' checked and TIF disabled.
        If extType = "Slide" Then
            zFileName.Text = "Slide"
        ElseIf extType = "Image" Then
            zFileName.Text = "Image"
        ElseIf extType = "Chart" Then
            zFileName.Text = "Chart"
        ElseIf extType = "Table" Then
            zFileName.Text = "Table"
        ElseIf extType = "SmartArt" Then
            zFileName.Text = "SmartArt"
        End If
        ' Shapes export in the PpShapeFormat formats, which have no TIFF.
        If extType <> "Slide" Then fmtPNG.Checked = True : TifOption.Enabled = False

    End Sub

    ' **********************************************************************************
    ' Do the actual export
    ' **********************************************************************************
    Private Sub ExportTheSlide(ByRef pSlide As PowerPoint.Slide)

        ' Format with "00" pads to at least two digits: 7 gives "07", and 123 stays "123".
        FileNumber = Format(PictureLoopCount, "00")
        ' Slide export takes the filter name string, while the shape exports below pass the
        ' numeric format held in extFormat.
        pSlide.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName, wrdDocs.strFormat, 0, 0)
        ' Advancing after each slide keeps the next file name unique within this run.
        PictureLoopCount = PictureLoopCount + 1

    End Sub

    ' **********************************************************************************
    ' Check each picture
    ' **********************************************************************************
    Private Sub Shapes_Pic(ByRef pSlide As PowerPoint.Slide)
        Dim savedWidth As Single
        Dim pShape As PowerPoint.Shape

        ' Exports every picture shape on the slide, and every placeholder that holds a picture and
        ' has no text frame, each as its own numbered file.
        For Each pShape In pSlide.Shapes
            If pShape.Type = MsoShapeType.msoPicture Then
                FileNumber = Format(PictureLoopCount, "00")
                pShape.LockAspectRatio = Microsoft.Office.Core.MsoTriState.msoTrue
                savedWidth = pShape.Width
                ' With the aspect ratio locked, scaling height to 1.0 relative to the original
                ' picture size brings the picture back to its native size for the export. Example:
                ' a 400x300 picture shown at 200x150 becomes 400x300.
                pShape.ScaleHeight(1.0, MsoTriState.msoTrue, MsoScaleFrom.msoScaleFromTopLeft)
                pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName, _
                            wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                PictureLoopCount = PictureLoopCount + 1
                ' Setting the width back with the aspect ratio still locked also restores the
                ' height, so the 200x150 example returns to 200x150. The aspect-ratio lock stays
                ' on afterwards.
                pShape.Width = savedWidth

            ElseIf pShape.Type = MsoShapeType.msoPlaceholder Then
                If pShape.PlaceholderFormat.ContainedType = MsoShapeType.msoPicture Then
                    ' Only placeholders with no text frame are exported here.
                    If pShape.HasTextFrame = False Then
                        FileNumber = Format(PictureLoopCount, "00")
                        pShape.LockAspectRatio = MsoTriState.msoTrue
                        savedWidth = pShape.Width
                        pShape.ScaleHeight(1.0, MsoTriState.msoTrue, MsoScaleFrom.msoScaleFromTopLeft)
                        pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName,
                            wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                        PictureLoopCount = PictureLoopCount + 1
                        pShape.Width = savedWidth
                    End If
                End If
            End If
        Next

    End Sub

    ' **********************************************************************************
    ' Check each table
    ' **********************************************************************************
    Private Sub Shapes_Table(ByRef pSlide As PowerPoint.Slide)
        Dim savedWidth As Single
        Dim pShape As PowerPoint.Shape

        For Each pShape In pSlide.Shapes

            ' OrElse checks HasTable only when the shape type is not msoTable, which catches table
            ' graphic frames of other shape types.
            If pShape.Type = MsoShapeType.msoTable OrElse pShape.HasTable = MsoTriState.msoTrue Then
                FileNumber = Format(PictureLoopCount, "00")
                pShape.LockAspectRatio = MsoTriState.msoTrue
                ' No scaling is done here, so tables are exported at their size on the slide. The
                ' width is still saved and written back around the export.
                savedWidth = pShape.Width
                pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName,
                             wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                PictureLoopCount = PictureLoopCount + 1
                pShape.Width = savedWidth

            ElseIf pShape.Type = MsoShapeType.msoPlaceholder Then
                If pShape.PlaceholderFormat.ContainedType = MsoShapeType.msoTable Then
                    FileNumber = Format(PictureLoopCount, "00")
                    pShape.LockAspectRatio = MsoTriState.msoTrue
                    savedWidth = pShape.Width
                    pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName,
                        wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                    PictureLoopCount = PictureLoopCount + 1
                    pShape.Width = savedWidth
                End If
            End If
        Next

    End Sub

    ' **********************************************************************************
    ' Check each chart
    ' **********************************************************************************
    Private Sub Shapes_Chart(ByRef pSlide As PowerPoint.Slide)
        Dim savedWidth As Single
        Dim pShape As PowerPoint.Shape

        For Each pShape In pSlide.Shapes
            ' Same pattern as tables: a chart shape type or HasChart true, exported at its current
            ' size on the slide.
            If pShape.Type = MsoShapeType.msoChart OrElse pShape.HasChart = MsoTriState.msoTrue Then
                FileNumber = Format(PictureLoopCount, "00")
                pShape.LockAspectRatio = MsoTriState.msoTrue
                savedWidth = pShape.Width
                pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName,
                             wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                PictureLoopCount = PictureLoopCount + 1
                pShape.Width = savedWidth

            ElseIf pShape.Type = MsoShapeType.msoPlaceholder Then
                If pShape.PlaceholderFormat.ContainedType = MsoShapeType.msoChart Then
                    FileNumber = Format(PictureLoopCount, "00")
                    pShape.LockAspectRatio = MsoTriState.msoTrue
                    savedWidth = pShape.Width
                    pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName,
                        wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                    PictureLoopCount = PictureLoopCount + 1
                    pShape.Width = savedWidth
                End If
            End If
        Next

    End Sub

    ' **********************************************************************************
    ' Check each smartart
    ' **********************************************************************************
    Private Sub Shapes_SmartArt(ByRef pSlide As PowerPoint.Slide)
        Dim savedWidth As Single
        Dim pShape As PowerPoint.Shape

        For Each pShape In pSlide.Shapes
            ' SmartArt is matched only by shape type or by placeholder contents, with no
            ' HasSmartArt check.
            If pShape.Type = MsoShapeType.msoSmartArt Then
                FileNumber = Format(PictureLoopCount, "00")
                pShape.LockAspectRatio = MsoTriState.msoTrue
                savedWidth = pShape.Width
                pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName,
                             wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                PictureLoopCount = PictureLoopCount + 1
                pShape.Width = savedWidth

            ElseIf pShape.Type = MsoShapeType.msoPlaceholder Then
                If pShape.PlaceholderFormat.ContainedType = MsoShapeType.msoSmartArt Then
                    FileNumber = Format(PictureLoopCount, "00")
                    pShape.LockAspectRatio = MsoTriState.msoTrue
                    savedWidth = pShape.Width
                    pShape.Export(NewFilePath & zFileName.Text & FileNumber & wrdDocs.extFormatName,
                        wrdDocs.extFormat, 0, 0, PowerPoint.PpExportMode.ppRelativeToSlide)
                    PictureLoopCount = PictureLoopCount + 1
                    pShape.Width = savedWidth
                End If
            End If
        Next

    End Sub

    ' **********************************************************************************
    ' Check for bad filename
    ' **********************************************************************************
    Public Shared Function FilenameIsOK(ByVal fileNameAndPath As String) As Boolean

        ' Splits the text into its last segment and the part before it. For "Out\Pics" these are
        ' "Pics" and "Out". For "Pics" the directory part is empty.
        Dim fileName As String = System.IO.Path.GetFileName(fileNameAndPath)
        Dim directoryName As String = System.IO.Path.GetDirectoryName(fileNameAndPath)

        ' The last segment must contain none of the characters the system forbids in file names.
        For Each badChar As Char In System.IO.Path.GetInvalidFileNameChars
            If fileName.Contains(badChar) Then Return False
        Next

        ' The directory part is checked only against invalid path characters, so backslashes used
        ' as separators are allowed.
        For Each badChar As Char In System.IO.Path.GetInvalidPathChars
            If directoryName.Contains(badChar) Then Return False
        Next

        ' True means no forbidden character was found. Whether the folder or file exists is not
        ' checked.
        Return True

    End Function

    ' **********************************************************************************
    ' Clear and set the tags
    ' **********************************************************************************
    Private Sub ClearAndSetTags(ByVal pSlideRange As PowerPoint.SlideRange)
        Dim i As Integer = 0

        ' Clean out all tags 
        For i = 1 To tPresentation.Slides.Count
            ' Clears PICSAVE from every slide first, so tags left by an earlier run that stopped
            ' early cannot cause unselected slides to be exported.
            tPresentation.Slides(i).Tags.Delete("PICSAVE")
        Next

        ' Set tag for slides in the range
        For i = 1 To pSlideRange.Count
            ' Tags each slide in the range. The export loop then matches on the value "YES".
            pSlideRange.Item(i).Tags.Add("PICSAVE", "YES")


            ' Limit the number of slides which can be queued concurrently
            If Not ThisAddin.ProductIsLicensed Then
                ' Without a license, tagging stops once i passes 5 and a message is shown. Range
                ' slides left untagged are skipped by the export loop.
                If i > 5 Then
                    MessageBox.Show(Resources.ResourceStrings.cMsg_DemoResponse2, ThisAddin.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
        Next

    End Sub

    ' **********************************************************************************
    ' Help
    ' **********************************************************************************
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Opens the help form non-modally, with its title built from two resource strings and the
        ' help text for this dialog.
        Dim dlg As New frmHelp

        dlg.Text = Resources.ResourceStrings.rLbl_Group6 & " > " & Resources.ResourceStrings.rLbl_Save_Button
        dlg.RichTextBox1.Text = Resources.ResourceStrings.frmSlidePicSave_Help
        dlg.Show()
    End Sub
End Class
