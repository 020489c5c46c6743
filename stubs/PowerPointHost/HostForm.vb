' The host window: ribbon tabs on top, the slide list on the left, the selected slide in the
' middle (its shapes, or its notes in Notes Page view) and the add-ins' task panes on the right.
Imports Microsoft.Office.Tools
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports PP = Microsoft.Office.Interop.PowerPoint

Public Class HostForm
    Inherits Form

    Public ReadOnly App As PP.Application
    Public ReadOnly Ribbon As New TabControl With {.Dock = DockStyle.Top, .Height = 150}
    Public ReadOnly SlideList As New ListBox With {.Dock = DockStyle.Left, .Width = 200, .SelectionMode = SelectionMode.MultiExtended}
    Public ReadOnly NormalView As New RadioButton With {.Text = "Normal", .Checked = True, .AutoSize = True}
    Public ReadOnly NotesView As New RadioButton With {.Text = "Notes Page", .AutoSize = True}
    Public ReadOnly ShapeList As New ListBox With {.Dock = DockStyle.Fill}
    Public ReadOnly NotesBox As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Both, .Visible = False}
    Public ReadOnly PaneArea As New Panel With {.Dock = DockStyle.Right, .Width = 370, .Visible = False}
    Public ReadOnly AddIns As New List(Of AddInBase)
    ''' <summary>Each add-in's automation object by name, as Office's COMAddIns(name).Object.</summary>
    Public ReadOnly COMAddIns As New Dictionary(Of String, Object)
    Private _showing As Boolean

    Public Sub New(app As PP.Application)
        Me.App = app
        Text = "PowerPoint - " & app.ActivePresentation.Name
        Size = New Drawing.Size(1100, 700)
        Dim middle As New Panel With {.Dock = DockStyle.Fill}
        Dim views As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        views.Controls.AddRange({NormalView, NotesView})
        middle.Controls.AddRange({NotesBox, ShapeList, views})
        Controls.AddRange({middle, PaneArea, SlideList, Ribbon})
        AddHandler SlideList.SelectedIndexChanged, Sub() If Not _showing AndAlso SlideList.SelectedIndices.Count > 0 Then Presentation.Slides.Range(SlideList.SelectedIndices.Cast(Of Integer).Select(Function(i) i + 1).ToArray()).Select() : ShowSlide()
        ' Picking a shape selects it alone, and only the first shape of a selection is shown;
        ' PowerPoint lets the user select several shapes at once.
        AddHandler ShapeList.SelectedIndexChanged, Sub() If Not _showing AndAlso ShapeList.SelectedIndex >= 0 Then Slide.Shapes(ShapeList.SelectedIndex + 1).Select()
        AddHandler NotesView.CheckedChanged, Sub() If Not _showing Then App.ActiveWindow.ViewType = If(NotesView.Checked, PP.PpViewType.ppViewNotesPage, PP.PpViewType.ppViewNormal) : ShowSlide() : SelectNotes()
        AddHandler NotesBox.TextChanged, Sub() If Not _showing Then EditNotes()
        AddHandler NotesBox.KeyUp, Sub() SelectNotes()
        AddHandler NotesBox.MouseUp, Sub() SelectNotes()
        AddHandler Activated, Sub() ShowSlide()
        AddHandler app.WindowActivate, Sub() BringToFront()
        ShowSlide()
    End Sub

    Public Sub LoadAddIns(assemblyNames As IEnumerable(Of String))
        Dim loader As New AddInLoader(App)
        Dim factory As New Factory(PaneArea, Function() App.ActiveWindow)
        For Each assemblyName In assemblyNames
            Dim addIn = loader.Load(assemblyName, factory)
            If addIn Is Nothing Then Continue For
            AddIns.Add(addIn)
            COMAddIns(assemblyName) = addIn.AutomationObject
            Dim ui = addIn.GetRibbon()
            If ui IsNot Nothing Then RibbonView.Build(Ribbon, ui, AddressOf ShowSlide)
        Next
    End Sub

    Private ReadOnly Property Presentation As PP.Presentation
        Get
            Return App.ActivePresentation
        End Get
    End Property

    ''' <summary>The first selected slide, or Nothing.</summary>
    Private ReadOnly Property Slide As PP.Slide
        Get
            Dim r = App.ActiveWindow.Selection.SlideRange
            Return If(r.Count = 0, Nothing, r(1))
        End Get
    End Property

    Private ReadOnly Property Notes As PP.TextRange
        Get
            Return Slide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange
        End Get
    End Property

    ''' <summary>Shows the presentation as the model has it: slides, selection, view, shapes and notes.</summary>
    Public Sub ShowSlide()
        If App.Presentations.Count = 0 Then Return
        _showing = True
        Dim sel = App.ActiveWindow.Selection
        SlideList.Items.Clear()
        SlideList.Items.AddRange(Presentation.Slides.Select(Function(s) CObj("Slide " & s.SlideIndex)).ToArray())
        For Each s As PP.Slide In sel.SlideRange
            SlideList.SetSelected(s.SlideIndex - 1, True)
        Next
        Dim notesPage = App.ActiveWindow.ViewType = PP.PpViewType.ppViewNotesPage
        NotesView.Checked = notesPage
        NormalView.Checked = Not notesPage
        ' Notes can be read and edited only in Notes Page view; PowerPoint's Normal view also
        ' shows and edits them in its notes pane.
        ShapeList.Visible = Not notesPage
        NotesBox.Visible = notesPage
        ShapeList.Items.Clear()
        NotesBox.Text = ""
        If Slide IsNot Nothing Then
            ShapeList.Items.AddRange(Slide.Shapes.Select(Function(s) CObj(s.Name & " (" & s.Type.ToString().Substring(3) & ")" & If(s.HasTextFrame, ": " & s.TextFrame.TextRange.Text.Replace(vbCr, " | "), ""))).ToArray())
            If sel.Type = PP.PpSelectionType.ppSelectionShapes Then ShapeList.SelectedIndex = Slide.Shapes.ToList().IndexOf(sel.ShapeRange(1))
            NotesBox.Text = Notes.Text.Replace(vbCr, vbCrLf)
            If sel.Type = PP.PpSelectionType.ppSelectionText AndAlso sel.TextRange.Parent Is Notes.Parent Then
                NotesBox.Select(BoxPos(sel.TextRange.Start - 1), BoxPos(sel.TextRange.Start - 1 + sel.TextRange.Length) - BoxPos(sel.TextRange.Start - 1))
            End If
        End If
        _showing = False
    End Sub

    ''' <summary>The box's position of a notes position (the box shows each paragraph mark as CR LF).</summary>
    Private Function BoxPos(p As Integer) As Integer
        Return p + Notes.Text.Substring(0, p).Count(Function(c) c = vbCr)
    End Function

    ''' <summary>The notes position of a position in the box.</summary>
    Private Function NotesPos(p As Integer) As Integer
        Return p - NotesBox.Text.Substring(0, p).Count(Function(c) c = vbLf)
    End Function

    ''' <summary>The text selected (or the caret) in the notes box becomes the window's text selection.</summary>
    Private Sub SelectNotes()
        If Not NotesBox.Visible OrElse Slide Is Nothing Then Return
        ' Mono's SelectionLength counts each line break in the selection twice; the selected text does not.
        Dim a = NotesPos(NotesBox.SelectionStart)
        Notes.Characters(a + 1, NotesPos(NotesBox.SelectionStart + NotesBox.SelectedText.Length) - a).Select()
    End Sub

    ''' <summary>Writes what the user changed in the notes box into the notes, keeping the rest's formatting.</summary>
    Private Sub EditNotes()
        If Slide Is Nothing Then Return
        Dim old = Notes.Text, typed = NotesBox.Text.Replace(vbCrLf, vbCr)
        Dim a = 0, b = 0
        While a < Math.Min(old.Length, typed.Length) AndAlso old(a) = typed(a)
            a += 1
        End While
        While b < Math.Min(old.Length, typed.Length) - a AndAlso old(old.Length - 1 - b) = typed(typed.Length - 1 - b)
            b += 1
        End While
        Notes.Characters(a + 1, old.Length - a - b).Text = typed.Substring(a, typed.Length - a - b)
        SelectNotes()
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        ' Closing the window closes every presentation without asking, where PowerPoint asks
        ' whether to save unsaved changes, and only then shuts the add-ins down.
        For Each pres In App.Presentations.ToList()
            pres.Close()
        Next
        For Each addIn In AddIns
            CType(addIn, IEntryPoint).OnShutdown()
        Next
        MyBase.OnFormClosed(e)
    End Sub

End Class
