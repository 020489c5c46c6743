''' <summary>
''' Base of the small code-built dialogs: a fixed window titled with the product name, a text or
''' other content filling it, and a row of buttons along the bottom (the first added at the right).
''' </summary>
Public Class PlainDialog
    Inherits Form

    Private ReadOnly ButtonRow As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .Padding = New Padding(6)}

    Public Sub New()
        Text = ThisAddin.ProductName
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(420, 170)
        Controls.Add(ButtonRow)
    End Sub

    Protected Function AddButton(ByVal caption As String, Optional ByVal result As DialogResult = DialogResult.None) As Button
        Dim b As New Button With {.Text = caption, .DialogResult = result, .AutoSize = True}
        ButtonRow.Controls.Add(b)
        Return b
    End Function

    Protected Sub ShowContent(ByVal content As Control)
        content.Dock = DockStyle.Fill
        Controls.Add(content)
        ButtonRow.SendToBack()
    End Sub

    Protected Sub ShowText(ByVal message As String)
        ShowContent(New Label With {.Text = message, .Padding = New Padding(12)})
    End Sub
End Class
