' The program as the tests see it: one host window with the add-ins loaded once, as PowerPoint
' loads them at its start (the add-ins' globals can be set only once per process).
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports PP = Microsoft.Office.Interop.PowerPoint

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Host
    Private _window As PowerPointHost.HostForm

    Public ReadOnly Property Window As PowerPointHost.HostForm
        Get
            If _window Is Nothing Then
                Dim app As New PP.Application()
                app.Presentations.Add()
                _window = New PowerPointHost.HostForm(app)
                _window.LoadAddIns(PowerPointHost.Program.AddInAssemblies)
            End If
            Return _window
        End Get
    End Property

    ''' <summary>Runs the named add-in's start-up again, as at the next PowerPoint start.</summary>
    Public Sub Restart(addInName As String)
        Dim addIn = Window.AddIns.First(Function(a) a.GetType().Assembly.GetName().Name = addInName)
        CType(addIn, IEntryPoint).FinishInitialization()
    End Sub
End Module
