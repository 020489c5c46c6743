''' <summary>
''' Shows and edits the preference lines ("Key|Value") that ThisAddin.LoadVariables reads from
''' LGPMasters &amp; gPrefFile; Save writes them back, one line per key.
''' </summary>
Public Class frmUserPref
    Inherits PlainDialog

    ''' <summary>
    ''' Keys, Captions and Boxes are matched by index, so all three must keep the same length and
    ''' order.
    ''' </summary>
    Private ReadOnly Keys() As String = {"SlideFrame", "ControlCopyright", "ControlRevDate", "ControlLogoFile", "ControlSaveLoc", "ControlUpdates"}
    Private ReadOnly Captions() As String = {"Slide frame (True or False)", "Copyright", "Revision date", "Logo file", "Save location", "Updates"}
    Private ReadOnly Boxes As New List(Of TextBox)
    Private ReadOnly PrefFile As String = ThisAddin.LGPMasters & ThisAddin.gPrefFile

    Public Sub New()
        Text = ThisAddin.ProductName & " - Preferences"
        ' Without a file, every box starts empty.
        Dim lines() As String = If(IO.File.Exists(PrefFile), IO.File.ReadAllLines(PrefFile), New String() {})
        Dim grid As New TableLayoutPanel With {.ColumnCount = 2, .RowCount = Keys.Length + 1, .Padding = New Padding(8)}
        For i = 0 To Keys.Length - 1
            Dim key = Keys(i) & "|"
            ' As in LoadVariables, a repeated key keeps the last line's value.
            Dim line = lines.LastOrDefault(Function(l) l.StartsWith(key))
            Boxes.Add(New TextBox With {.Width = 260, .Text = If(line Is Nothing, "", line.Substring(key.Length))})
            grid.Controls.Add(New Label With {.Text = Captions(i), .AutoSize = True, .Anchor = AnchorStyles.Left})
            grid.Controls.Add(Boxes(i))
        Next
        ShowContent(grid)
        ClientSize = New Size(460, 250)
        AddHandler AddButton("Cancel").Click, Sub() Close()
        AddHandler AddButton("Save").Click, AddressOf SavePreferences
    End Sub

    Private Sub SavePreferences(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The file is rewritten with one line per key in Keys order, for example
            ' "SlideFrame|True", and any other lines it held are dropped.
            IO.File.WriteAllLines(PrefFile, Keys.Select(Function(k, i) k & "|" & Boxes(i).Text))
            Close()
        Catch ex As Exception
            ' On failure the form stays open, so the edits are not lost.
            MessageBox.Show(ex.Message, Resources.ResourceStrings.cMsg_ActionFailed, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
