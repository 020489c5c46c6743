' Stand-in for the VSTO runtime (Microsoft.Office.Tools, Microsoft.Office.Tools.Ribbon and
' Microsoft.VisualStudio.Tools.Applications.Runtime), which is not on this machine. It keeps the
' add-in lifecycle as Office drives it: the host constructs the add-in with a Factory and a
' service provider, then calls Initialize, InitializeDataBindings and FinishInitialization through
' IEntryPoint, and OnShutdown at exit.
Imports System.Windows.Forms

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute
        Public Sub New(index As Integer)
        End Sub
    End Class

    ''' <summary>What the host calls on an add-in, in this order.</summary>
    Public Interface IEntryPoint
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Sub OnShutdown()
    End Interface

    ''' <summary>The document cache; add-ins have none, so DataHost stays Nothing.</summary>
    Public Interface ICachedDataHost
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(hostItem As Object)
        Sub StartCaching(hostItem As Object, memberName As String)
        Sub StopCaching(hostItem As Object, memberName As String)
        Function IsCached(hostItem As Object, memberName As String) As Boolean
        Function NeedsFill(hostItem As Object, memberName As String) As Boolean
    End Interface

End Namespace

Namespace Microsoft.Office.Tools

    Public MustInherit Class AddInBase
        Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint

        Private ReadOnly _serviceProvider As IServiceProvider

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Protected Sub New(factory As Factory, serviceProvider As IServiceProvider, primaryCookie As String, identifier As String)
            _serviceProvider = serviceProvider
        End Sub

        Public ReadOnly Property DataHost As Microsoft.VisualStudio.Tools.Applications.Runtime.ICachedDataHost

        ''' <summary>The object the host hands to other programs for this add-in (COM automation).</summary>
        Public ReadOnly Property AutomationObject As Object
            Get
                Return RequestComAddInAutomationService()
            End Get
        End Property

        Protected Overridable Sub Initialize()
        End Sub
        Protected Overridable Sub InitializeDataBindings()
        End Sub
        Protected Overridable Sub FinishInitialization()
        End Sub

        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub

        ''' <summary>Asks the host for one of its objects (the PowerPoint application).</summary>
        Protected Function GetHostItem(Of T)(type As Type, cookie As String) As T
            ' The cookie is ignored here, and the object is looked up by type alone from the
            ' service provider given to the constructor; in VSTO the cookie picks which host item
            ' is returned.
            Return CType(_serviceProvider.GetService(type), T)
        End Function

        Protected Overridable Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
            Return Nothing
        End Function

        Protected Overridable Function RequestComAddInAutomationService() As Object
            Return Nothing
        End Function

        ''' <summary>Called by the host to get the add-in's ribbon, as Office does.</summary>
        Public Function GetRibbon() As Microsoft.Office.Core.IRibbonExtensibility
            Return CreateRibbonExtensibilityObject()
        End Function

        Private Sub EntryInitialize() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.Initialize
            Initialize()
        End Sub
        Private Sub EntryInitializeDataBindings() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.InitializeDataBindings
            InitializeDataBindings()
        End Sub
        Private Sub EntryFinishInitialization() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.FinishInitialization
            FinishInitialization()
        End Sub
        Private Sub EntryOnShutdown() Implements Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint.OnShutdown
            OnShutdown()
        End Sub
    End Class

    ''' <summary>Made by the host; task panes it creates are shown in the host's pane area.</summary>
    Public Class Factory
        Private ReadOnly _paneArea As Control
        Private ReadOnly _windowOf As Func(Of Object)

        Public Sub New(paneArea As Control, activeWindow As Func(Of Object))
            _paneArea = paneArea
            _windowOf = activeWindow
        End Sub

        Public Function CreateCustomTaskPaneCollection(host As Object, container As Object, primaryCookie As String, identifier As String, owner As Object) As CustomTaskPaneCollection
            Return New CustomTaskPaneCollection(_paneArea, _windowOf)
        End Function

        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return New Microsoft.Office.Tools.Ribbon.RibbonFactory()
        End Function
    End Class

    Public Class CustomTaskPaneCollection
        Implements IDisposable

        Private ReadOnly _panes As New List(Of CustomTaskPane)
        Private ReadOnly _paneArea As Control
        Private ReadOnly _windowOf As Func(Of Object)

        Friend Sub New(paneArea As Control, windowOf As Func(Of Object))
            _paneArea = paneArea
            _windowOf = windowOf
        End Sub

        Public Sub BeginInit()
        End Sub
        Public Sub EndInit()
        End Sub

        Public Function Add(control As UserControl, title As String) As CustomTaskPane
            Dim pane As New CustomTaskPane(control, title, _paneArea, If(_windowOf Is Nothing, Nothing, _windowOf()))
            _panes.Add(pane)
            Return pane
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _panes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As CustomTaskPane
            Get
                Return _panes(index)
            End Get
        End Property

        Public Function Remove(pane As CustomTaskPane) As Boolean
            pane.Visible = False
            pane.Control.Dispose()
            Return _panes.Remove(pane)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each pane In _panes.ToArray()
                Remove(pane)
            Next
        End Sub
    End Class

    ''' <summary>A task pane: the add-in's UserControl docked in the host's pane area while visible.</summary>
    Public Class CustomTaskPane
        Private ReadOnly _paneArea As Control
        Private ReadOnly _window As Object

        Friend Sub New(control As UserControl, title As String, paneArea As Control, window As Object)
            Me.Control = control
            Me.Title = title
            _window = window
            _paneArea = paneArea
        End Sub

        Public ReadOnly Property Control As UserControl
        Public ReadOnly Property Title As String

        ''' <summary>The document window the pane was added to; Nothing once its presentation is closed.</summary>
        Public ReadOnly Property Window As Object
            Get
                Dim w = TryCast(_window, Global.Microsoft.Office.Interop.PowerPoint.DocumentWindow)
                If w IsNot Nothing AndAlso Not w.Presentation.Application.Presentations.Contains(w.Presentation) Then Return Nothing
                Return _window
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return Control.Width
            End Get
            Set(value As Integer)
                Control.Width = value
                If _paneArea IsNot Nothing Then _paneArea.Width = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _paneArea IsNot Nothing AndAlso Control.Parent Is _paneArea
            End Get
            Set(value As Boolean)
                If _paneArea Is Nothing Then Return
                If value Then
                    ' Every visible pane is docked to fill the same host pane area, so two shown
                    ' panes overlap and the title is never displayed; Office gives each task pane
                    ' its own frame with a title bar.
                    Control.Dock = DockStyle.Fill
                    _paneArea.Visible = True
                    _paneArea.Controls.Add(Control)
                Else
                    _paneArea.Controls.Remove(Control)
                    _paneArea.Visible = _paneArea.Controls.Count > 0
                End If
            End Set
        End Property
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Class RibbonFactory
    End Class

    Public MustInherit Class RibbonCollectionBase
        Protected Sub New(factory As RibbonFactory)
        End Sub
    End Class

End Namespace
