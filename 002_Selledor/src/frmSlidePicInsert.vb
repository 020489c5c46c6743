''' <summary>Inserts pictures into slides; an empty dialog until the picture issue fills it.</summary>
Public Class frmSlidePicInsert
    Inherits PlainDialog

    Public Sub New()
        Text = "Insert Pictures"
        CancelButton = AddButton("Cancel", DialogResult.Cancel)
        AcceptButton = AddButton("OK", DialogResult.OK)
    End Sub
End Class
