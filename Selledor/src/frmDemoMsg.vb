''' <summary>
''' States the demonstration terms. Accept or Reject; closing without accepting counts as a
''' rejection, kept in ThisAddin.RejectedTerms.
''' </summary>
Public Class frmDemoMsg
    Inherits PlainDialog

    Public Sub New()
        ShowText(Resources.ResourceStrings.cMsg_DemoResponse2 & vbLf & vbLf & "Accept these terms to use the demonstration version, or reject them to stop.")
        CancelButton = AddButton("Reject", DialogResult.Cancel)
        AcceptButton = AddButton("Accept", DialogResult.OK)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ThisAddin.RejectedTerms = DialogResult <> DialogResult.OK
        MyBase.OnFormClosed(e)
    End Sub
End Class
