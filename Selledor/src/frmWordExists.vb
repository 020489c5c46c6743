''' <summary>
''' Warns that Word is already running before a document is opened in it. Cancel (or closing the
''' window) sets frmSlideTranslation.bErr so the import stops; Continue clears it.
''' </summary>
Public Class frmWordExists
    Inherits PlainDialog

    Public Sub New()
        ShowText("Microsoft Word is already running. The document will be opened in it." & vbLf & vbLf & "Save your work in Word, then click Continue, or click Cancel to stop.")
        CancelButton = AddButton("Cancel", DialogResult.Cancel)
        AcceptButton = AddButton("Continue", DialogResult.OK)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        frmSlideTranslation.bErr = DialogResult <> DialogResult.OK
        MyBase.OnFormClosed(e)
    End Sub
End Class
