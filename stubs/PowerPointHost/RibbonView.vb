' Shows an add-in's ribbon XML as tabs of buttons and edit boxes that call the add-in's named
' callbacks with an IRibbonControl, and answers the add-in through IRibbonUI.
Imports System.Reflection
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Public Class RibbonView
    Implements IRibbonUI

    Private ReadOnly _tabs As TabControl
    Private ReadOnly _callbacks As Object
    Private ReadOnly _controls As New Dictionary(Of String, Control)
    Private ReadOnly _getText As New Dictionary(Of String, String)
    Private ReadOnly _after As Action

    Private Sub New(tabs As TabControl, callbacks As Object, after As Action)
        _tabs = tabs
        _callbacks = callbacks
        _after = after
    End Sub

    ''' <summary>after runs when a button's callback has returned (the host shows what it changed).</summary>
    Public Shared Function Build(tabs As TabControl, ui As IRibbonExtensibility, Optional after As Action = Nothing) As RibbonView
        Dim view As New RibbonView(tabs, ui, after)
        Dim xml = XDocument.Parse(ui.GetCustomUI("Microsoft.PowerPoint.Presentation"))
        Dim ns = xml.Root.Name.Namespace
        For Each tabXml In xml.Descendants(ns + "tab")
            Dim page As New TabPage(If(tabXml.@label, tabXml.@id)) With {.Name = tabXml.@id}
            Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .WrapContents = False}
            page.Controls.Add(flow)
            For Each group In tabXml.Elements(ns + "group")
                Dim box As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.TopDown, .MaximumSize = New Drawing.Size(0, 96), .BorderStyle = BorderStyle.FixedSingle}
                box.Controls.Add(New Label With {.Text = group.@label, .AutoSize = True, .Font = New Drawing.Font(box.Font, Drawing.FontStyle.Bold)})
                For Each item In group.Descendants().Where(Function(e) e.Attribute("id") IsNot Nothing AndAlso (e.@onAction IsNot Nothing OrElse e.@onChange IsNot Nothing))
                    box.Controls.Add(view.MakeControl(item))
                Next
                flow.Controls.Add(box)
            Next
            tabs.TabPages.Add(page)
        Next
        Dim onLoad = xml.Root.@onLoad
        If onLoad IsNot Nothing Then view.Invoke(onLoad, view)
        Return view
    End Function

    Private Function MakeControl(item As XElement) As Control
        Dim id = item.@id
        Dim rc As New RibbonControl(id, item.@tag)
        Dim c As Control
        If item.Name.LocalName = "editBox" Then
            Dim box As New TextBox With {.Width = 60}
            If item.@getText IsNot Nothing Then _getText(id) = item.@getText
            AddHandler box.Leave, Sub() Invoke(item.@onChange, rc, box.Text)
            Dim panel As New FlowLayoutPanel With {.AutoSize = True}
            panel.Controls.Add(New Label With {.Text = item.@label, .AutoSize = True})
            panel.Controls.Add(box)
            _controls(id) = box
            c = panel
        Else
            ' Every ribbon control other than an editBox becomes a plain button whose onAction
            ' gets only the IRibbonControl; Office also passes check boxes and toggle buttons
            ' their pressed state.
            Dim button As New Button With {.Text = If(item.@label, id), .AutoSize = True, .Name = id}
            AddHandler button.Click, Sub()
                                         Invoke(item.@onAction, rc)
                                         _after?.Invoke()
                                     End Sub
            _controls(id) = button
            c = button
        End If
        InvalidateControl(id)
        Return c
    End Function

    ''' <summary>Calls the add-in's callback of that name.</summary>
    Private Function Invoke(name As String, ParamArray args As Object()) As Object
        Dim m = _callbacks.GetType().GetMethod(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
        Return m.Invoke(_callbacks, args)
    End Function

    Public Sub Invalidate() Implements IRibbonUI.Invalidate
        For Each id In _getText.Keys.ToList()
            InvalidateControl(id)
        Next
    End Sub

    ''' <summary>
    ''' Only getText is called again here; Office's invalidation also calls callbacks such as
    ''' getLabel, getEnabled and getVisible, and passes the control's tag, which this gives as
    ''' Nothing.
    ''' </summary>
    Public Sub InvalidateControl(controlID As String) Implements IRibbonUI.InvalidateControl
        Dim callback As String = Nothing
        If _getText.TryGetValue(controlID, callback) Then
            _controls(controlID).Text = CStr(Invoke(callback, New RibbonControl(controlID, Nothing)))
        End If
    End Sub

    Public Sub ActivateTab(controlID As String) Implements IRibbonUI.ActivateTab
        _tabs.SelectedTab = _tabs.TabPages(controlID)
    End Sub

    ''' <summary>Whatever the user pressed, as the add-in's callback receives it.</summary>
    Public Class RibbonControl
        Implements IRibbonControl
        Public Sub New(id As String, tag As String)
            Me.Id = id
            Me.Tag = tag
        End Sub
        Public ReadOnly Property Id As String Implements IRibbonControl.Id
        Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
        ''' <summary>
        ''' Context stays Nothing here; Office gives the active window.
        ''' </summary>
        Public ReadOnly Property Context As Object Implements IRibbonControl.Context
    End Class

End Class
