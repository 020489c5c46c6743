' Stand-in for the PowerPoint object model (Microsoft.Office.Interop.PowerPoint): an in-memory
' model of presentations, read from and saved to a small XML file of this stand-in's own.
Imports System.IO
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    Public Delegate Sub EApplication_PresentationCloseFinalEventHandler(Pres As Presentation)
    Public Delegate Sub EApplication_SlideSelectionChangedEventHandler(SldRange As SlideRange)
    Public Delegate Sub EApplication_SlideShowNextSlideEventHandler(Wn As SlideShowWindow)

    Public Class Application
        Public Event PresentationCloseFinal As EApplication_PresentationCloseFinalEventHandler
        Public Event SlideSelectionChanged As EApplication_SlideSelectionChangedEventHandler
        Public Event SlideShowNextSlide As EApplication_SlideShowNextSlideEventHandler

        Public Sub New()
            Presentations = New Presentations(Me)
            AddIns = New AddIns()
            LanguageSettings = New LanguageSettings(Globalization.CultureInfo.CurrentUICulture.LCID)
        End Sub

        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Build As String = "16130"
        Public ReadOnly Property Name As String = "Microsoft PowerPoint"
        Public ReadOnly Property LanguageSettings As LanguageSettings
        Public ReadOnly Property Presentations As Presentations
        Public ReadOnly Property AddIns As AddIns

        Public ReadOnly Property ActivePresentation As Presentation
            Get
                If Presentations.Count = 0 Then Throw New Global.System.Runtime.InteropServices.COMException("No presentation is open.")
                Return Presentations.Active
            End Get
        End Property

        Friend Sub OnPresentationClosed(pres As Presentation)
            RaiseEvent PresentationCloseFinal(pres)
        End Sub

        ''' <summary>Raised by the host when the user selects slides.</summary>
        Public Sub RaiseSlideSelectionChanged(range As SlideRange)
            RaiseEvent SlideSelectionChanged(range)
        End Sub
    End Class

    Public Class SlideShowWindow
    End Class

    ''' <summary>An add-in in PowerPoint's list; the list is kept in the registry as PowerPoint keeps it.</summary>
    Public Class AddIn
        Private _autoLoad As MsoTriState

        Friend Sub New(fullName As String, autoLoad As MsoTriState)
            Me.FullName = fullName
            Name = Path.GetFileNameWithoutExtension(fullName.Replace("\", "/"))
            _autoLoad = autoLoad
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property FullName As String
        Public Property Loaded As MsoTriState

        Public Property AutoLoad As MsoTriState
            Get
                Return _autoLoad
            End Get
            Set(value As MsoTriState)
                _autoLoad = value
                AddIns.Store(Me)
            End Set
        End Property
    End Class

    Public Class AddIns
        Implements IEnumerable(Of AddIn)
        Friend Const ListKey As String = "Software\Microsoft\Office\16.0\PowerPoint\AddIns"
        Private ReadOnly _items As New List(Of AddIn)

        Friend Sub New()
            Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ListKey)
                If key Is Nothing Then Return
                For Each name In key.GetSubKeyNames()
                    Using k = key.OpenSubKey(name)
                        Dim a As New AddIn(CStr(k.GetValue("Path", "")), If(CInt(k.GetValue("AutoLoad", 0)) = 1, MsoTriState.msoTrue, MsoTriState.msoFalse))
                        a.Loaded = a.AutoLoad
                        _items.Add(a)
                    End Using
                Next
            End Using
        End Sub

        Friend Shared Sub Store(a As AddIn)
            Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(ListKey & "\" & a.Name)
                k.SetValue("Path", a.FullName)
                k.SetValue("AutoLoad", If(a.AutoLoad = MsoTriState.msoTrue, 1, 0))
            End Using
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>1-based index or add-in name.</summary>
        Default Public ReadOnly Property Item(index As Object) As AddIn
            Get
                If TypeOf index Is String Then
                    Return _items.First(Function(a) String.Equals(a.Name, index, StringComparison.OrdinalIgnoreCase))
                End If
                Return _items(CInt(index) - 1)
            End Get
        End Property

        Public Function Add(FileName As String) As AddIn
            Dim existing = _items.FirstOrDefault(Function(x) String.Equals(x.FullName, FileName, StringComparison.OrdinalIgnoreCase))
            If existing IsNot Nothing Then Return existing
            Dim a As New AddIn(FileName, MsoTriState.msoFalse)
            _items.Add(a)
            Store(a)
            Return a
        End Function

        Public Sub Remove(index As Object)
            Dim a = Item(index)
            _items.Remove(a)
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(ListKey & "\" & a.Name, False)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of AddIn) Implements IEnumerable(Of AddIn).GetEnumerator
            Return _items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Presentations
        Implements IEnumerable(Of Presentation)
        Private ReadOnly _app As Application
        Private ReadOnly _items As New List(Of Presentation)
        Friend Property Active As Presentation

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Presentation
            Get
                Return _items(index - 1)
            End Get
        End Property

        Public Function Add(Optional WithWindow As MsoTriState = MsoTriState.msoTrue) As Presentation
            Dim pres As New Presentation(_app, Me)
            _items.Add(pres)
            Active = pres
            Return pres
        End Function

        Public Function Open(FileName As String, Optional [ReadOnly] As MsoTriState = MsoTriState.msoFalse, Optional Untitled As MsoTriState = MsoTriState.msoFalse, Optional WithWindow As MsoTriState = MsoTriState.msoTrue) As Presentation
            Dim pres As New Presentation(_app, Me)
            pres.Load(Path.GetFullPath(FileName.Replace("\", "/")))
            _items.Add(pres)
            Active = pres
            Return pres
        End Function

        Friend Sub Closed(pres As Presentation)
            _items.Remove(pres)
            If Active Is pres Then Active = _items.LastOrDefault()
            _app.OnPresentationClosed(pres)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Presentation) Implements IEnumerable(Of Presentation).GetEnumerator
            Return _items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Presentation
        Private ReadOnly _owner As Presentations
        Private _fullName As String

        Friend Sub New(app As Application, owner As Presentations)
            Application = app
            _owner = owner
            Slides = New Slides(Me)
        End Sub

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Slides As Slides
        Public Property Saved As MsoTriState = MsoTriState.msoTrue

        ''' <summary>Full path of the file, or the window name while never saved.</summary>
        Public ReadOnly Property FullName As String
            Get
                Return If(_fullName, "Presentation1")
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(FullName)
            End Get
        End Property

        ''' <summary>Folder of the file without a trailing separator; empty while never saved.</summary>
        Public ReadOnly Property Path As String
            Get
                Return If(_fullName Is Nothing, "", IO.Path.GetDirectoryName(_fullName))
            End Get
        End Property

        Public Sub Save()
            If _fullName Is Nothing Then Throw New Global.System.Runtime.InteropServices.COMException("The presentation has never been saved.")
            Write(_fullName)
        End Sub

        Public Sub SaveAs(FileName As String)
            _fullName = IO.Path.GetFullPath(FileName.Replace("\", "/"))
            Write(_fullName)
        End Sub

        Public Sub Close()
            _owner.Closed(Me)
        End Sub

        Friend Sub Load(file As String)
            Dim doc = XDocument.Load(file)
            For Each s In doc.Root.Elements("slide")
                Slides.Load(s)
            Next
            _fullName = file
        End Sub

        Private Sub Write(file As String)
            Dim root As New XElement("presentation", Slides.Select(Function(s) s.ToXml()))
            Call New XDocument(root).Save(file)
            Saved = MsoTriState.msoTrue
        End Sub
    End Class

    Public Class Slides
        Implements IEnumerable(Of Slide)
        Private ReadOnly _items As New List(Of Slide)
        Private _nextId As Integer = 256

        Friend Sub New(parent As Presentation)
            Me.Parent = parent
        End Sub

        Public ReadOnly Property Parent As Presentation

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Slide
            Get
                Return _items(index - 1)
            End Get
        End Property

        Friend Function IndexOf(slide As Slide) As Integer
            Return _items.IndexOf(slide) + 1
        End Function

        Public Function AddSlide(Index As Integer) As Slide
            Dim slide As New Slide(Me, _nextId)
            _nextId += 1
            _items.Insert(Index - 1, slide)
            Return slide
        End Function

        Friend Sub Load(x As XElement)
            Dim slide = AddSlide(Count + 1)
            slide.Load(x)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Slide) Implements IEnumerable(Of Slide).GetEnumerator
            Return _items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Slide
        Private ReadOnly _owner As Slides

        Friend Sub New(owner As Slides, id As Integer)
            _owner = owner
            SlideID = id
            Tags = New Tags()
        End Sub

        Public ReadOnly Property SlideID As Integer
        Public ReadOnly Property Tags As Tags

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return _owner.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property SlideNumber As Integer
            Get
                Return SlideIndex
            End Get
        End Property

        Friend Sub Load(x As XElement)
            Tags.Load(x)
        End Sub

        Friend Function ToXml() As XElement
            Return New XElement("slide", Tags.ToXml())
        End Function
    End Class

    ''' <summary>The slides the user has selected.</summary>
    Public Class SlideRange
        Implements IEnumerable(Of Slide)
        Private ReadOnly _slides As List(Of Slide)

        Public Sub New(slides As IEnumerable(Of Slide))
            _slides = slides.ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _slides.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Slide
            Get
                Return _slides(index - 1)
            End Get
        End Property

        ''' <summary>The tags of the first slide in the range.</summary>
        Public ReadOnly Property Tags As Tags
            Get
                Return _slides(0).Tags
            End Get
        End Property

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return _slides(0).SlideIndex
            End Get
        End Property

        Public ReadOnly Property SlideNumber As Integer
            Get
                Return _slides(0).SlideNumber
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Slide) Implements IEnumerable(Of Slide).GetEnumerator
            Return _slides.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _slides.GetEnumerator()
        End Function
    End Class

    ''' <summary>Name/value pairs on a slide; names are kept upper case as PowerPoint does.</summary>
    Public Class Tags
        Private ReadOnly _items As New List(Of KeyValuePair(Of String, String))

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>The value of the named tag, or "" when there is none.</summary>
        Default Public ReadOnly Property Item(Name As String) As String
            Get
                Dim i = Find(Name)
                Return If(i < 0, "", _items(i).Value)
            End Get
        End Property

        Public Function Name(Index As Integer) As String
            Return _items(Index - 1).Key
        End Function

        Public Function Value(Index As Integer) As String
            Return _items(Index - 1).Value
        End Function

        Public Sub Add(Name As String, Value As String)
            Dim pair As New KeyValuePair(Of String, String)(Name.ToUpperInvariant(), If(Value, ""))
            Dim i = Find(Name)
            If i < 0 Then _items.Add(pair) Else _items(i) = pair
        End Sub

        Public Sub Delete(Name As String)
            Dim i = Find(Name)
            If i >= 0 Then _items.RemoveAt(i)
        End Sub

        Private Function Find(name As String) As Integer
            Return _items.FindIndex(Function(p) p.Key = name.ToUpperInvariant())
        End Function

        Friend Sub Load(x As XElement)
            For Each t In x.Elements("tag")
                Add(t.@name, t.Value)
            Next
        End Sub

        Friend Function ToXml() As IEnumerable(Of XElement)
            Return _items.Select(Function(p) New XElement("tag", New XAttribute("name", p.Key), p.Value))
        End Function
    End Class

End Namespace
