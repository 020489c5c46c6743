' The host program: does PowerPoint's part for the add-ins and no more.
Imports PP = Microsoft.Office.Interop.PowerPoint

Public Module Program

    ''' <summary>The add-in assemblies PowerPoint loads, in load order.</summary>
    Public ReadOnly AddInAssemblies As String() = {"ZalteRen", "Selledor"}

    <STAThread>
    Public Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim app As New PP.Application()
        If args.Length > 0 Then app.Presentations.Open(args(0)) Else app.Presentations.Add()
        Dim window As New HostForm(app)
        window.LoadAddIns(AddInAssemblies)
        Application.Run(window)
    End Sub

End Module
