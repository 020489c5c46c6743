' The host window: ribbon tabs on top, the slide list on the left, the selected slide in the
' middle and the add-ins' task panes on the right.
Imports Microsoft.Office.Tools
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports PP = Microsoft.Office.Interop.PowerPoint

Public Class HostForm
    Inherits Form

    Public ReadOnly App As PP.Application
    Public ReadOnly Ribbon As New TabControl With {.Dock = DockStyle.Top, .Height = 120}
    Public ReadOnly SlideList As New ListBox With {.Dock = DockStyle.Left, .Width = 200, .SelectionMode = SelectionMode.MultiExtended}
    Public ReadOnly SlideView As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
    Public ReadOnly PaneArea As New Panel With {.Dock = DockStyle.Right, .Width = 370, .Visible = False}
    Public ReadOnly AddIns As New List(Of AddInBase)

    Public Sub New(app As PP.Application)
        Me.App = app
        Text = "PowerPoint - " & app.ActivePresentation.Name
        Size = New Drawing.Size(1100, 700)
        Controls.Add(SlideView)
        Controls.Add(PaneArea)
        Controls.Add(SlideList)
        Controls.Add(Ribbon)
        AddHandler SlideList.SelectedIndexChanged, Sub() ShowSlide()
        RefreshSlides()
    End Sub

    Public Sub LoadAddIns(assemblyNames As IEnumerable(Of String))
        Dim loader As New AddInLoader(App)
        Dim factory As New Factory(PaneArea, Nothing)
        For Each assemblyName In assemblyNames
            Dim addIn = loader.Load(assemblyName, factory)
            If addIn Is Nothing Then Continue For
            AddIns.Add(addIn)
            Dim ui = addIn.GetRibbon()
            If ui IsNot Nothing Then RibbonView.Build(Ribbon, ui)
        Next
    End Sub

    Public Sub RefreshSlides()
        SlideList.Items.Clear()
        For Each s As PP.Slide In App.ActivePresentation.Slides
            SlideList.Items.Add("Slide " & s.SlideIndex)
        Next
    End Sub

    Private Sub ShowSlide()
        If SlideList.SelectedIndex < 0 Then Return
        Dim slide = App.ActivePresentation.Slides(SlideList.SelectedIndex + 1)
        SlideView.Text = "Slide " & slide.SlideIndex
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        For Each addIn In AddIns
            CType(addIn, IEntryPoint).OnShutdown()
        Next
        MyBase.OnFormClosed(e)
    End Sub

End Class
