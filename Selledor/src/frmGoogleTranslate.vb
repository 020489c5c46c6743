' A PowerPoint add-in form that machine-translates the second column of every table in a Word
' document into a new copy of that document. On load it attaches to a running Word or starts one,
' and fills both language lists from Languages.txt. Browse opens the source document and keeps it
' in objWordSource. Translate then saves that document under a new name chosen by the user,
' reopens the original, and pairs tables, rows and paragraphs by index across the two documents.
' Each source paragraph is sent to a web page, and the text of its result element is written into
' the matching paragraph of the copy.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Runtime.InteropServices

Public Class frmGoogleTranslate
    ''' <summary>
    ''' Evaluated when the form is created, so the add-in's PowerPoint application and its active
    ''' presentation must already exist.
    ''' </summary>
    Dim PPTapp As PowerPoint.Application = Globals.ThisAddin.Application
    Dim WordApp As Word.Application
    Dim WordPPT As PowerPoint.Presentation = PPTapp.ActivePresentation
    ''' <summary>
    ''' True only when this form created the Word instance, so the error path quits Word only if
    ''' this form started it.
    ''' </summary>
    Dim bStartedWord As Boolean

    Dim objWordSource As Word.Document
    ''' <summary>
    ''' The saved-as copy that receives translations; it is only set after the Save As step in
    ''' Translate.
    ''' </summary>
    Dim oTargetDoc As Word.Document

    ''' <summary>
    ''' IniFrom and IniTo hold the language codes looked up in Languages.ini from the names picked
    ''' in the combo boxes.
    ''' </summary>
    Dim IniFrom As String
    Dim IniTo As String
    Dim CurrentWordDoc As String

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub frmGoogleTranslate_Load(sender As Object, e As EventArgs) Handles Me.Load
        MsgText.Text = Resources.ResourceStrings.ForHelp
        MsgText.ForeColor = Color.Blue
        Call New Shell32.Shell().MinimizeAll()
        On Error GoTo ErrTrap
        ' Reuses a running Word so that documents the user already has open are left alone.
        If Process.GetProcessesByName("Winword").Count > 0 Then
            WordApp = Marshal.GetActiveObject("Word.Application")
            WordApp.Visible = True
        Else
            WordApp = New Word.Application
            WordApp.Visible = True
            bStartedWord = True
        End If

        Dim LanguageName As String
        ' Each line of Languages.txt becomes one entry in both lists, so every line must also be a
        ' key in the "languages" section of Languages.ini for the lookup in Translate to find a
        ' code.
        For Each LanguageName In File.ReadAllLines(ThisAddin.LGPMasters & ThisAddin.LGPDefault & "Languages.txt")
            Me.ComboBox_From.Items.Add(LanguageName)
            Me.ComboBox_To.Items.Add(LanguageName)
        Next
        Me.ComboBox_From.Text = Resources.ResourceStrings.cMsg_Select
        Me.ComboBox_To.Text = Resources.ResourceStrings.cMsg_Select
        Me.Button_Translate.Focus()
        Exit Sub
ErrTrap:
        MessageBox.Show(Err.Description, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Err.Clear()
        ' If Word cannot be reached or the language file cannot be read, a Word started here is
        ' quit.
        If bStartedWord Then Call CType(WordApp, Word._Application).Quit()
    End Sub

    Private Sub Button_Browse_Click(sender As Object, e As EventArgs) Handles Button_Browse.Click
        MsgText.Text = ""
        MsgText.ForeColor = Color.Blue

        Me.Hide()

        With WordApp.FileDialog(MsoFileDialogType.msoFileDialogFilePicker)
            .AllowMultiSelect = False
            .InitialFileName = ThisAddin.MyDocs
            .Title = Resources.ResourceStrings.frmTranslate_SelectFile

            If .Show = 0 Then
                MsgText.Text = Resources.ResourceStrings.frmTranslate_DocCancel
                MsgText.ForeColor = Color.Red
                Beep()
                Me.Show()
                Exit Sub
            Else
                ' Only the first selected item is used, since multiple selection is turned off
                ' above.
                objWordSource = WordApp.Documents.Open(.SelectedItems(1))
                TextBox_Source_Document.Text = objWordSource.Name
            End If
        End With

        objWordSource.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMinimize

        Me.Show()
        Me.Button_Translate.Focus()

    End Sub

    Private Sub Button_Close_Click(sender As Object, e As EventArgs) Handles Button_Close.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button_Translate_Click(sender As Object, e As EventArgs) Handles Button_Translate.Click
        Dim Translation As String = Nothing
        Dim URL1 As String
        Dim value, value_Split As Object
        Dim oTableSource As Microsoft.Office.Interop.Word.Table = Nothing
        Dim oTableTarget As Microsoft.Office.Interop.Word.Table = Nothing
        Dim oRangeSource, oRangeTargetActive, p, q As Word.Range
        Dim t, R, i As Integer
        Dim ie As Object

        MsgText.Text = ""
        MsgText.ForeColor = Color.Blue

        Me.Hide()
        On Error GoTo ErrTrap
        ' Both lists must hold a real choice rather than the placeholder prompt.
        If Me.ComboBox_From.Text = Resources.ResourceStrings.cMsg_Select Or Me.ComboBox_To.Text = Resources.ResourceStrings.cMsg_Select Then
            MsgText.Text = Resources.ResourceStrings.frmTranslate_SelectLang
            MsgText.ForeColor = Color.Red
            Beep()
            Me.Show()
            Exit Sub
        End If

        If Me.TextBox_Source_Document.Text = "" Then
            MsgText.Text = Resources.ResourceStrings.frmTranslate_SelectFile
            MsgText.ForeColor = Color.Red
            Beep()
            Me.Show()
            Exit Sub
        ElseIf objWordSource Is Nothing OrElse objWordSource.Name <> Me.TextBox_Source_Document.Text Then
            MsgText.Text = Resources.ResourceStrings.frmTranslate_SelectFile
            MsgText.ForeColor = Color.Red
            Beep()
            Me.Show()
            Exit Sub
        Else
            IniFrom = WordApp.System.PrivateProfileString(ThisAddin.LGPMasters & ThisAddin.LGPDefault & "Languages.ini", "languages", Me.ComboBox_From.Text)
            IniTo = WordApp.System.PrivateProfileString(ThisAddin.LGPMasters & ThisAddin.LGPDefault & "Languages.ini", "languages", Me.ComboBox_To.Text)
            WordApp.Activate()
            objWordSource.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMaximize
            ' Saving first means the copy made next carries the user's latest edits.
            objWordSource.Save()

            '############# Code To Save As #######################
            CurrentWordDoc = objWordSource.FullName
            With WordApp.FileDialog(MsoFileDialogType.msoFileDialogSaveAs)
                .Title = ""
                .InitialFileName = Resources.ResourceStrings.frmTranslate_Translated & "" & objWordSource.Name
                If .Show = 0 Then
                    MsgText.Text = Resources.ResourceStrings.frmTranslate_DocCancel
                    MsgText.ForeColor = Color.Red
                    Beep()
                    Me.Show()
                    Exit Sub
                Else
                    ' Execute saves the active document under the new name, so Word's active
                    ' document becomes the copy, which is read back below as the target.
                    .Execute()
                End If
            End With
            '############# Code To Save As #######################
            Me.Show()
            oTargetDoc = WordApp.ActiveDocument
            oRangeTargetActive = oTargetDoc.Range()
            ' The original is reopened from the path stored before Save As, so it can serve as the
            ' read-only source.
            objWordSource = WordApp.Documents.Open(CurrentWordDoc)

            oRangeSource = objWordSource.Range()
            objWordSource.Activate()
            oTargetDoc.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMinimize
            objWordSource.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMinimize
        End If

        ie = CreateObject("Shell.Application", "")
        ie.MinimizeAll = False

        On Error GoTo ErrTrap
        ' Tables are matched by position, so table t of the copy is assumed to mirror table t of
        ' the source.
        For t = 1 To objWordSource.Tables.Count
            MsgText.Text = Resources.ResourceStrings.sldText & " " & t.ToString & " of " & objWordSource.Tables.Count.ToString
            Me.Refresh()
            oTableSource = objWordSource.Tables(t)
            oTableTarget = oTargetDoc.Tables(t)

            ' Starts at row 2, leaving the first row untouched, and only column 2 of each row is
            ' translated.
            For R = 2 To oTableSource.Rows.Count
                oRangeSource = oTableSource.Rows(R).Cells(2).Range
                oRangeTargetActive = oTableTarget.Rows(R).Cells(2).Range

                ' Paragraph i of the source cell is written into paragraph i of the copy's cell,
                ' which holds only while the copy still mirrors the source.
                For i = 1 To oRangeSource.Paragraphs.Count
                    p = oRangeSource.Paragraphs(i).Range
                    q = oRangeTargetActive.Paragraphs(i).Range
                    ' Trims the trailing paragraph mark (character 13) from both ranges, so
                    ' assigning .Text later does not delete it and merge paragraphs.
                    If Asc(p.Characters.Last.Text) = 13 Then p.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                    If Asc(q.Characters.Last.Text) = 13 Then q.MoveEnd(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, -1)
                    ' Drops a leading "#" (character 35) from both ranges, so it is neither sent
                    ' for translation nor overwritten.
                    If Asc(p.Characters.First.Text) = 35 Then p.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, 1)
                    If Asc(q.Characters.First.Text) = 35 Then q.MoveStart(Microsoft.Office.Interop.Word.WdUnits.wdCharacter, 1)
                    p.Text = Replace(p.Text, " ", " ")
                    q.Text = Replace(q.Text, " ", " ")
                    Select Case p.Text
                        Case " ", "", vbCr, vbLf
                            GoTo SkipTran
                        Case Nothing
                            GoTo SkipTran
                        Case Else
                            ' A paragraph that already begins with the target language code is
                            ' left as it is.
                            If p.Text.StartsWith(IniTo) Then GoTo SkipTran
                            ' Any failure while sending this paragraph's request jumps to
                            ' SkipTran, so only this paragraph goes untranslated.
                            On Error GoTo SkipTran
                            URL1 = "" & IniFrom & "%7c" & IniTo & "" & "&q=" & Uri.EscapeDataString(p.Text)
                            ie.Navigate(URL1)
                            ' Busy-waits until ReadyState reports 4 before reading the page.
                            Do Until ie.ReadyState = 4
                            Loop
                            On Error Resume Next

                            ' If the element is missing the error is only recorded, and the
                            ' Err.Number test below skips the paragraph.
                            value = ie.Document.getElementById("result_box").innerHTML


                            If Err.Number Then
                                Err.Clear()
                            Else
                                On Error GoTo SkipTran
                                ' Strips markup by splitting on "<" and keeping the text after ">"
                                ' in each piece. For "<span>Hola</span>", the pieces "span>Hola"
                                ' and "/span>" give "Hola" and an empty string, and Trim turns "
                                ' Hola " into "Hola".
                                value = Split(value, "<")
                                For iPiece As Integer = 0 To UBound(value)
                                    If InStr(1, value(iPiece), ">", CompareMethod.Text) > 0 Then
                                        value_Split = Split(value(iPiece), ">")
                                        ' The text follows the tag's closing '>'.
                                        Translation = Translation & " " & value_Split(1)
                                    End If
                                Next
                                Translation = Trim(Translation)
                                q.Text = Translation
                                On Error GoTo ErrTrap
                                ' Translation must be emptied after each paragraph, or the next
                                ' translation would also carry this one's text.
                                Translation = Nothing 'Reset the long string to empty.
                                value_Split = Nothing
                                value = Nothing
                                ' Keeps the form responsive, then pauses 250 ms before the next
                                ' request.
                                Application.DoEvents()
                                Threading.Thread.Sleep(250)
                            End If
                    End Select
SkipTran:
                    Err.Clear()
                    ' Ends the handling of a failed request, so the next request is trapped again.
                    On Error GoTo -1
                Next i
            Next R

        Next t
        ' Reached only after every table has been processed; the copy is brought forward,
        ' maximized and saved.
        ie.Quit()
        oTargetDoc.Activate()
        oTargetDoc.ActiveWindow.WindowState = Word.WdWindowState.wdWindowStateMaximize
        oTargetDoc.Save()
        Button_Close.Focus()
        MsgText.Text = Resources.ResourceStrings.cMsg_ActionSuccessful
        Beep()
        Exit Sub
ErrTrap:
        ' Any error outside a single paragraph's request ends the whole run, and the form closes
        ' after the message.
        Me.Hide()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, ThisAddin.ProductName)
        Err.Clear()
        ' Resume Next keeps the cleanup from raising a second error, for instance when ie was
        ' never created.
        On Error Resume Next
        ie.Quit()
        Me.Close()
    End Sub

End Class
