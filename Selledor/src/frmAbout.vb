''' <summary>Shows the product name and version.</summary>
Public Class frmAbout
    Inherits PlainDialog

    Public Sub New()
        Text = "About " & ThisAddin.ProductName
        ' Two line feeds leave a blank line before the assembly's own version.
        ShowText(ThisAddin.ProductName & " " & ThisAddin.ProductVersion & vbLf & vbLf & "Version " & My.Application.Info.Version.ToString)
        ' Pressing Enter triggers the returned OK button.
        AcceptButton = AddButton("OK", DialogResult.OK)
    End Sub
End Class
