Imports Microsoft.Win32
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Resources
Imports OfficeAutomation

Partial Public Class frmDocCreate
    Inherits System.Windows.Forms.Form

    'Remove any selections highlighted for removal
    Private Sub DeleteSelectedItem(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Remove_Selective.Click
        If (Me.ListBox1.SelectedItems.Count = 0) Then
            Beep()
            Me.MsgText.Text = ResourceStrings.Doc_NothingSelected
            Me.MsgText.ForeColor = Color.Red
            Exit Sub
        Else
            ' Rows 0 to 14 are the fixed settings rows that mirror _selectionItems(0) to (14), for
            ' example quality at 9 and format at 10. Only rows from 15 on, the added selective
            ' layouts, may be removed. The test uses SelectedIndex, which is the lowest selected
            ' row.
            If (Me.ListBox1.SelectedIndex < 15) Then
                Beep()
                Me.MsgText.Text = ResourceStrings.Doc_CannotDelete
                Me.MsgText.ForeColor = Color.Red
                Me.ListBox1.SelectedItems.Clear()
                Exit Sub
            Else
                Me.MsgText.Text = Nothing
                Me.MsgText.ForeColor = Color.Blue
                ' Keeps the stored selective entries in line with the list.
                For nShift As Integer = Me.ListBox1.SelectedIndex To _selectionItems.Length - 2
                    _selectionItems(nShift) = _selectionItems(nShift + 1)
                Next
                Me.ListBox1.Items.Remove(Me.ListBox1.Items(Me.ListBox1.SelectedIndex))
                Me.TextBox_SelectiveLayout.Text = ""
                Me.MsgText.Text = ResourceStrings.cMsg_ActionSuccessful
                Me.MsgText.ForeColor = Color.Blue
                ' Keeps the count in step with the list, since CreateDocument writes _selectiveCount
                ' as the REGSYS_SELECTIVE tag and loops that many times.
                _selectiveCount = (_selectiveCount - 1) 'We have one less layout now
            End If
        End If
    End Sub
    Private Sub OnQuality96Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button96.CheckedChanged
        ' _flagA is set while controls are loaded from the registry. Skipping here stops those
        ' programmatic checks from writing the values straight back.
        If _flagA = True Then
            'Do Nothing 
        Else
            ' Any failure below, such as an index past the end of the list, is skipped and the
            ' handler carries on with the next statement.
            On Error Resume Next
            'Remember actual text
            If Button96.Checked = True Then
                _selectionItems(9) = Me.Button96.Text
                Me.ListBox1.Items(9) = ResourceStrings.Doc_Quality & PSC & Me._selectionItems(9)
                'Add registry value
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & _powerPointApp.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 96, RegistryValueKind.DWord)
            End If
        End If
    End Sub
    Private Sub OnQuality150Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button150.CheckedChanged
        If _flagA = True Then
            'Do Nothing 
        Else
            On Error Resume Next
            'Remember actual text
            If Button150.Checked = True Then
                _selectionItems(9) = Me.Button150.Text
                Me.ListBox1.Items(9) = ResourceStrings.Doc_Quality & PSC & Me._selectionItems(9)
                'Add registry value
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & _powerPointApp.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 150, RegistryValueKind.DWord)
            End If
        End If
    End Sub
    Private Sub OnQuality220Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button220.CheckedChanged
        If _flagA = True Then
            'Do Nothing 
        Else
            On Error Resume Next
            'Remember actual text
            If Button220.Checked = True Then
                _selectionItems(9) = Me.Button220.Text
                Me.ListBox1.Items(9) = ResourceStrings.Doc_Quality & PSC & Me._selectionItems(9)
                'Add registry value
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & _powerPointApp.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 220, RegistryValueKind.DWord)
            End If
        End If
    End Sub
    Private Sub OnQuality300Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button300.CheckedChanged
        If _flagA = True Then
            'Do Nothing 
        Else
            On Error Resume Next
            'Remember actual text
            If Button300.Checked = True Then
                _selectionItems(9) = Me.Button300.Text
                Me.ListBox1.Items(9) = ResourceStrings.Doc_Quality & PSC & Me._selectionItems(9)
                'Add registry value
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & _powerPointApp.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 300, RegistryValueKind.DWord)
            End If
        End If
    End Sub
    Private Sub OnFormatJpgChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonJPG.CheckedChanged
        If _flagA = True Then
            'Do Nothing 
        Else
            On Error Resume Next
            'Remember actual text
            If Me.ButtonJPG.Checked = True Then
                _selectionItems(10) = Me.ButtonJPG.Text
                Me.ListBox1.Items(10) = ResourceStrings.Doc_Format & PSC & Me._selectionItems(10)
            End If
        End If
    End Sub
    Private Sub OnFormatPngChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPNG.CheckedChanged
        If _flagA = True Then
            'Do Nothing
        Else
            On Error Resume Next
            'Remember actual text
            If Me.ButtonPNG.Checked = True Then
                _selectionItems(10) = Me.ButtonPNG.Text
                Me.ListBox1.Items(10) = ResourceStrings.Doc_Format & PSC & Me._selectionItems(10)
            End If
        End If
    End Sub
    Private Sub OnFormatTifChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTIF.CheckedChanged
        If _flagA = True Then
            'Do Nothing
        Else
            On Error Resume Next
            'Remember actual text
            If Me.ButtonTIF.Checked = True Then
                _selectionItems(10) = Me.ButtonTIF.Text
                Me.ListBox1.Items(10) = ResourceStrings.Doc_Format & PSC & Me._selectionItems(10)
            End If
        End If
    End Sub
    Private Sub ShowTopicsHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpOnTopics.Click
        'Provide help on topic markers
        Dim helpForm As New frmHelp
        helpForm.Text = ResourceStrings.Help_WithTopicMarkers
        helpForm.RichTextBox1.Text = ResourceStrings.Help_WithTopicMarkersText
        helpForm.Show() 'Show new child
    End Sub
    Private Sub ShowImagesHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpOnImages.Click
        'Provide help on images
        Dim helpForm As New frmHelp
        helpForm.Text = ResourceStrings.Help_WithImages
        helpForm.RichTextBox1.Text = ResourceStrings.Help_WithImagesText
        helpForm.Show() 'Show new child
    End Sub
    Private Sub ShowLayoutsHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpOnLayout.Click
        'Provide help on layout
        Dim helpForm As New frmHelp
        helpForm.Text = ResourceStrings.Help_WithLayouts
        helpForm.RichTextBox1.Text = ResourceStrings.Help_WithLayoutsText
        helpForm.Show() 'Show new child
    End Sub
    Private Sub ShowRemovalHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpOnRemove.Click
        'Help with selective layouts
        Dim helpForm As New frmHelp
        helpForm.Text = ResourceStrings.Help_WithRemoval
        helpForm.RichTextBox1.Text = ResourceStrings.Help_WithRemovalText
        helpForm.Show() 'Show new child
    End Sub
    Private Sub CreateDocument(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Continue_Settings.Click
        'Create the document
        Try
            'Start Creating our document. settings dialog is still visible, in the background, unless promped on error. Or accidentally on purpose.
            'Add the comment for the document type to build some form of structure
            _presentation.Slides(1).Tags.Add(REGSYS_DOCTYPE, REGSYS_DOCTYPESELLEDOR)
            'If grace then add a comment that it must not be modified by grace
            If ProductName = REGSYS_GRACE Then _presentation.Slides(1).Tags.Add(REGSYS_GRACE, REGSYS_DOCTYPESELLEDOR) 'Can't be modified by grace
            'Add title comment
            wrdDocs.PresentationName = Me.TextBox_Doc_Title.Text
            'Add sub title comment
            wrdDocs.PresentationSubtitle = Me.TextBox_Doc_Subtitle.Text
            'Add title to document itself
            'Has it already been done?
            If _presentation.Slides(1).Tags(REGSYS_DOCTITLE) <> wrdDocs.PresentationName Then _presentation.Slides(1).Tags.Add(REGSYS_DOCTITLE, wrdDocs.PresentationName)
            ' The subtitle tag is written only when a subtitle was entered. An empty box leaves
            ' any earlier subtitle tag as it was.
            If wrdDocs.PresentationSubtitle <> vbNullString Then
                'Has it already been done?
                If _presentation.Slides(1).Tags(REGSYS_SUBTITLE) <> wrdDocs.PresentationSubtitle Then _presentation.Slides(1).Tags.Add(REGSYS_SUBTITLE, wrdDocs.PresentationSubtitle)
            End If
            _presentation.Slides(1).Tags.Add(REGSYS_COVERPAGE, _selectionItems(2))
            'Add the cover page preference
            If Me.ChkBoxCoverPage.Checked = True Then
                wrdDocs.CoverPage = True
            Else
                wrdDocs.CoverPage = False
            End If
            'Create the orientation for the document
            _presentation.Slides(1).Tags.Add(REGSYS_ORIENTATION, _selectionItems(3))
            'Need to define orientation at this point, for use later
            If Me.Button_Orientation_Portrait.Checked = True Then
                ' If neither orientation button is checked, docLayout and ThisAddin.sFile keep
                ' whatever values they already had.
                wrdDocs.docLayout = 2
                ThisAddin.sFile = REGSYS_TEMPLATEP
            ElseIf Me.Button_Orientation_Landscape.Checked = True Then
                wrdDocs.docLayout = 3 'Landscape
                ThisAddin.sFile = REGSYS_TEMPLATEL
            End If
            'Add organization
            _presentation.Slides(1).Tags.Add(REGSYS_ORGANIZATION, _selectionItems(4))
            'Add hidden slide preference
            _presentation.Slides(1).Tags.Add(REGSYS_HIDESLIDE, _selectionItems(6))
            'Add hidden notes preference
            _presentation.Slides(1).Tags.Add(REGSYS_HIDENOTE, _selectionItems(7))
            'Add hidden capture preference
            _presentation.Slides(1).Tags.Add(REGSYS_HIDECAPTURE, _selectionItems(8))
            'Can always surpress this info. Used to enable PowerPoint elements that are not supported in some versions of office...
            'Using presets (such as not printing the presenter notes)

            'Set all the values to false, then check for each set to true
            wrdDocs.HideSlide = False
            wrdDocs.HideNotes = False
            wrdDocs.HideCapture = False
            'Add hidden slide
            If Me.ChkBoxHideSlide.Checked = True Then wrdDocs.HideSlide = True
            'Add notes
            If Me.ChkBoxHideNotes.Checked = True Then wrdDocs.HideNotes = True
            'Add remarks
            If Me.ChkBoxHideCapture.Checked = True Then wrdDocs.HideCapture = True

            'Add these now as we have more info...

            'Add presenter only preference
            _presentation.Slides(1).Tags.Add(REGSYS_PRESENTERONLY, _selectionItems(11))
            'Add participant only preference
            _presentation.Slides(1).Tags.Add(REGSYS_PARTICIPANTONLY, _selectionItems(12))
            'Add producer only preference
            _presentation.Slides(1).Tags.Add(REGSYS_PRODUCERONLY, _selectionItems(14))
            'Add the who is responsible to see info
            'Initialise setting for all
            wrdDocs.PresenterOnlyNotes = False
            ' These are reset before the checkboxes are read, so an unticked box does not leave a
            ' True from an earlier run.
            wrdDocs.ParticipantOnlyNotes = False
            wrdDocs.ProducerOnlyNotes = False
            'Add presenter
            If Me.ChkBoxPresenter.Checked = True Then wrdDocs.PresenterOnlyNotes = True
            'Add participant
            If Me.ChkBoxParticipant.Checked = True Then wrdDocs.ParticipantOnlyNotes = True
            'Add producer
            If Me.ChkBoxProducer.Checked = True Then wrdDocs.ProducerOnlyNotes = True
            'Add truly, fully, completely, utterly, absolutely correct method...
            _presentation.Slides(1).Tags.Add(REGSYS_PRESENTERTIME, _selectionItems(13))
            'Add time preference
            wrdDocs.PresenterTime = False
            If Me.ChkBoxTime.Checked = True Then wrdDocs.PresenterTime = True
            'Add quality preference
            _presentation.Slides(1).Tags.Add(REGSYS_IMGQUALITY, _selectionItems(9))
            'Add format preference (for when used)
            _presentation.Slides(1).Tags.Add(REGSYS_IMGTYPE, _selectionItems(10))

            'Add to registry for next time to suggest same value (although file based)
            If Me.Button96.Checked = True Then My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 96, RegistryValueKind.DWord)
            ' Uses the same registry key as the option handlers. The key is built from the
            ' PowerPoint version, so each Office version keeps its own preference.
            If Me.Button150.Checked = True Then My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 150, RegistryValueKind.DWord)
            If Me.Button220.Checked = True Then My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 220, RegistryValueKind.DWord)
            If Me.Button300.Checked = True Then My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Office & Globals.ThisAddin.Application.Version & ThisAddin.HKEY_CU_PPT, REG_ImageQuality, 300, RegistryValueKind.DWord)

            ' These three checks run in turn, so if more than one format were checked, the last
            ' one, TIF, would decide. With none checked, the helper keeps its earlier values.
            If Me.ButtonJPG.Checked = True Then
                wrdDocs.extFormat = PowerPoint.PpSaveAsFileType.ppSaveAsJPG
                wrdDocs.extFormatName = FExtJPG
                wrdDocs.strFormat = ImgJPG
            End If

            If Me.ButtonPNG.Checked = True Then
                wrdDocs.extFormat = PowerPoint.PpSaveAsFileType.ppSaveAsPNG
                wrdDocs.extFormatName = FExtPNG
                wrdDocs.strFormat = ImgPNG
            End If

            If Me.ButtonTIF.Checked = True Then
                wrdDocs.extFormat = PowerPoint.PpSaveAsFileType.ppSaveAsTIF
                wrdDocs.extFormatName = FExtTIF
                wrdDocs.strFormat = ImgTIF
            End If

            'Add the default layout that was selected.
            'If no layout is specified, use this one
            If _selectionItems(5) = "" Then _selectionItems(5) = "10064"
            _presentation.Slides(1).Tags.Add(REGSYS_LAYOUTDEFAULT, _selectionItems(5))
            'Every slide gets the default layout too.
            For i As Integer = 1 To _presentation.Slides.Count
                ' Slides is 1-based, so the loop runs from 1 to Count.
                _presentation.Slides(i).Tags.Add(REGSYS_LAYOUTDEFAULT, _selectionItems(5))
            Next i
            'Add number of selected layouts to registry
            _presentation.Slides(1).Tags.Add(REGSYS_SELECTIVE, _selectiveCount.ToString)
            'Have we selected any layouts in the quick build?
            If _selectiveCount > 0 Then
                'Yes so lets get going
                For _intStateA = 1 To _selectiveCount
                    'Lets add the selective layout preferences
                    _presentation.Slides(1).Tags.Add(REGSYS_SELECTIVE + _intStateA.ToString, _selectionItems(14 + _intStateA))
                    'Lets do the file rename
                    Dim selectives As String = _selectionItems(14 + _intStateA)
                    ' Each selective entry is split at its last comma. The left part is the slide
                    ' ranges before it, and the right part is the text after it.
                    ' For "2-4,7,Intro" the left is "2-4,7" and the right is "Intro".
                    Dim StrLeft As String = Extract(selectives, True)
                    Dim StrRight As String = Extract(selectives, False)
                    ' Rewrites StrLeft in place through ByRef, so TagSlides gets the expanded
                    ' list, e.g. "2-4" becomes "2,3,4".
                    NormalizeSlideRanges(StrLeft)
                    TagSlides(StrLeft, StrRight)
                Next
            End If

            'Save the base document once used
            _presentation.Save()
            'Lets say where it is now to use later
            wrdDocs.pptFile = _presentation.FullName
            'Hide GUI
            Me.Hide()
            'Do we want a doc with title only, with no background theme?
            If Not wrdDocs.PPTDoc_New() Then MessageBox.Show(ResourceStrings.cMsg_ActionFailed, REGSYS_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Runs whether or not PPTDoc_New succeeded; the failure message is shown first.
            Me.Close()
        Catch ex As Exception
            ' An error stops the build partway, and tags already added stay on the slides. If the
            ' error came before Me.Hide, the dialog stays open.
            MsgBox(REGSYS_SYSERRORPREFIX & ex.Message, MsgBoxStyle.Exclamation, ThisAddin.ProductName)
            ' Clears the Err object so this error is not left behind for later On Error code.
            Err.Clear()
        End Try
    End Sub
    Private Sub OnCancelClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close_TaskPane.Click
        Me.Close() 'Kill this final dialog
    End Sub
    Private Sub VerifyTags(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_TOC_Markers.Click
        Me.Hide()
        'Add index numbers
        Dim tagsForm As New frmTags
        tagsForm.MsgText.Text = ResourceStrings.frmTags_Verify
        ' ShowDialog blocks until the tags window closes. Only after that is _tagsVerified set and
        ' this form shown again.
        tagsForm.ShowDialog()
        _tagsVerified = True
        MyBase.Show()
    End Sub
#Region "Helper Functions"
    Private Function Extract(ByRef s As String, ByVal fromLeft As Boolean) As String
        'Get the text before the point of comma
        On Error Resume Next
        Dim str, str2 As String
        If fromLeft Then
            str2 = Replace(s, ResourceStrings.Doc_LayoutSelective, "", 1, -1, CompareMethod.Binary) 'remove layout selective text
            ' With no comma, LastIndexOf gives -1 and Strings.Left raises an error for a negative
            ' length. On Error Resume Next then leaves str2 as the whole label-stripped text.
            str2 = Strings.Left(str2, str2.LastIndexOf(COMMA))
            str = Trim(str2)
        Else
            ' Takes the length after the last comma: for "2-4,Intro", 9 - 3 - 1 = 5 gives "Intro".
            ' With no comma, LastIndexOf is -1, so the whole string is returned.
            str2 = Strings.Right(s, Len(s) - s.LastIndexOf(COMMA) - 1)
            str = Trim(str2)
        End If
        Return str
    End Function
    ''' <summary>
    ''' Expands a comma list of slide numbers and ranges into single numbers, so "1,3-5,8" becomes
    ''' "1,3,4,5,8". A range whose start is above its end, like "5-3", or that
    ''' holds no numbers, adds nothing.
    ''' </summary>
    Private Sub NormalizeSlideRanges(ByRef s As String)
        'Clean up a string from various inputs from the user
        On Error Resume Next
        Dim s2 As String
        Dim str2Arr As Array 'Break down in to array
        Dim str3Arr As Array 'For second level break down in to array
        Dim j As Integer 'Used as loop through the array
        Dim k As Integer 'Used as loop through the array
        Dim l As Integer 'Convert L1 to L2 itteration
        Dim lastcell As Long 'Last cell in array
        Dim LoadIndex As Integer 'Number of values
        Dim Sloaded As String
        'Lets start by trimming the string we have
        s = Trim(s)
        'Lets get rid of the separator
        s = Replace(s, PSC, "", 1, -1, CompareMethod.Binary)
        'Lets clean up any whitespaces etc.
        str2Arr = Split(s, ",", , CompareMethod.Text) 'Convert to array
        ' Split always returns at least one element. An empty input gives one empty entry, which
        ' is "," after the loop and "" once the trailing comma is cut.
        LoadIndex = str2Arr.Length 'Number of possible values is L0
        j = 0
        k = 0
        l = 0
        While j <> LoadIndex
            s2 = CType(str2Arr(j), String)
            If s2.Contains("-") Then
                str3Arr = Split(s2, "-", , CompareMethod.Text)
                k = CType(str3Arr(0), Integer)
                l = CType(str3Arr(1), Integer)
                ' A start or end that is no number would keep the value of an earlier item.
                If Not (IsNumeric(str3Arr(0)) AndAlso IsNumeric(str3Arr(1))) Then k = 1 : l = 0
                Do Until k > l
                    Sloaded = Sloaded & k.ToString & ","
                    k = k + 1
                Loop
            Else
                Sloaded = Sloaded & s2 & ","
            End If
            j = j + 1
        End While
        'We need to know if there is a comma at the end. If there is then lets strip.
        If Sloaded.EndsWith(",") = True Then
            ' Drops the one trailing comma added after every value: "1,2," has length 4, so Left 3
            ' keeps "1,2".
            lastcell = (Sloaded.Length) - 1
            Sloaded = Strings.Left(Sloaded, lastcell)
        End If
        s = Sloaded
    End Sub
#End Region

End Class
