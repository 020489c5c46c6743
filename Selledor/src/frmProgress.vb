''' <summary>A small "please wait" window; callers set Label1.Text, Show it and Close it.</summary>
Public Class frmProgress
    Inherits Form

    Friend Label1 As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Text = ThisAddin.ProductName
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(340, 80)
        Controls.Add(Label1)
    End Sub
End Class
