' Loads an add-in the way Office does: finds its startup class, hands it a factory and a service
' provider, and runs the VSTO lifecycle.
Imports System.Reflection
Imports Microsoft.Office.Tools
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports PP = Microsoft.Office.Interop.PowerPoint

Public Class AddInLoader
    Implements IServiceProvider

    Private ReadOnly _app As PP.Application

    Public Sub New(app As PP.Application)
        _app = app
    End Sub

    ''' <summary>Creates and starts the add-in of the named assembly; Nothing when it is not there.</summary>
    Public Function Load(assemblyName As String, factory As Factory) As AddInBase
        Dim asm As Assembly
        Try
            asm = Assembly.Load(assemblyName)
        Catch ex As IO.FileNotFoundException
            Return Nothing
        End Try
        Dim startup = asm.GetTypes().First(Function(t) t.GetCustomAttributes(GetType(StartupObjectAttribute), False).Any())
        Dim addIn = CType(Activator.CreateInstance(startup, factory, Me), AddInBase)
        Dim entry = CType(addIn, IEntryPoint)
        entry.Initialize()
        entry.InitializeDataBindings()
        entry.FinishInitialization()
        Return addIn
    End Function

    Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
        Return If(serviceType Is GetType(PP.Application), _app, Nothing)
    End Function

End Class
