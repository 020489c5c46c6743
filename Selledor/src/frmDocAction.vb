' Lets the user choose between creating a new document and reusing the current one. OK either
' shows a frmDocCreate form without waiting for it, or hides this dialog and tries to open the
' current document. Both paths then set an OK result and close the dialog, while Cancel closes it
' with a Cancel result.
Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Win32

Partial Public Class frmDocAction

    Private ppApp As PowerPoint.Application = Globals.ThisAddin.Application
    Private wdApp As Word.Application
    ''' <summary>
    ''' Set while the form is being constructed, after ppApp just above, so it binds to whichever
    ''' presentation is active at that moment.
    ''' </summary>
    Private CurrentPresent As PowerPoint.Presentation = ppApp.ActivePresentation
    Private wrdDocument As Word.Document
    ''' <summary>
    ''' Shared, so the value is common to every instance of this form.
    ''' </summary>
    Public Shared bErr As Boolean = False
    Public Shared existingDoc As String = Nothing
    Private wrdFullPathOfDocumentToInsert As String = Nothing
    Private Slids As Array = Nothing
    Private workingInTable As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If RadioButton1.Checked = True Then
            Dim docCreate As New frmDocCreate

            ' Show is modeless, so this dialog closes right away without waiting for the new form.
            docCreate.Show()
        Else
            Me.Hide()
            ' The Word window is shown and maximized only when opening succeeds.
            If OpenCurrentDoc() = True Then
                MessageBox.Show(Resources.ResourceStrings.Doc_ReadyNew, ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                wrdDocument.ActiveWindow.Visible = True
                wrdDocument.ActiveWindow.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMaximize

            End If


        End If


        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub frmDocAction_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>Opens no document: always returns False.</summary>
    Private Function OpenCurrentDoc() As Boolean
        Return False
    End Function
End Class
