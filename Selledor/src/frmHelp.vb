''' <summary>A help window: callers set its Text and RichTextBox1.Text, which cannot be edited.</summary>
Public Class frmHelp
    Inherits Form

    Friend RichTextBox1 As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .BackColor = SystemColors.Window}

    Public Sub New()
        ClientSize = New Size(600, 420)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(RichTextBox1)
    End Sub
End Class
