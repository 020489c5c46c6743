' Answers the modal windows (message boxes and dialogs) that the code under test opens, the way a
' user would: the responder sees each window once, reads it and clicks or closes it.
Imports System.Windows.Forms

Public Module Dialogs
    ''' <summary>The caption and texts of every window answered so far.</summary>
    Public ReadOnly Seen As New List(Of String)

    Public Sub Answering(responder As Action(Of Form), action As Action)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 30}
        AddHandler timer.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    If f.Visible AndAlso f.Modal AndAlso answered.Add(f) Then
                        Seen.Add(f.Text & "|" & String.Join("|", AllText(f)))
                        responder(f)
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>Clicks the window's button whose text, without its access key, is the one given.</summary>
    Public Sub Click(f As Form, buttonText As String)
        All(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = buttonText).PerformClick()
    End Sub

    Public Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Private Function AllText(f As Form) As IEnumerable(Of String)
        Dim message = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim texts = All(f).Select(Function(c) c.Text)
        If message IsNot Nothing Then texts = texts.Prepend(CStr(message.GetValue(f)))
        Return texts.Where(Function(t) t <> "")
    End Function
End Module
