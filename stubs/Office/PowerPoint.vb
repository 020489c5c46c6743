' Stand-in for the PowerPoint object model (Microsoft.Office.Interop.PowerPoint): an in-memory
' model of presentations, their window and selection, read from and saved to a small XML file of
' this stand-in's own (see Presentation.Load). Shapes and text are in PowerPointShapes.vb.
Imports System.IO
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    Public Delegate Sub EApplication_PresentationCloseFinalEventHandler(Pres As Presentation)
    Public Delegate Sub EApplication_SlideSelectionChangedEventHandler(SldRange As SlideRange)
    Public Delegate Sub EApplication_SlideShowNextSlideEventHandler(Wn As SlideShowWindow)
    Public Delegate Sub EApplication_WindowActivateEventHandler(Pres As Presentation, Wn As DocumentWindow)

    Public Enum PpViewType
        ppViewSlide = 1
        ppViewNotesPage = 3
        ppViewNormal = 9
    End Enum

    Public Enum PpSelectionType
        ppSelectionNone = 0
        ppSelectionSlides = 1
        ppSelectionShapes = 2
        ppSelectionText = 3
    End Enum

    Public Enum PpSlideLayout
        ppLayoutTitle = 1
        ppLayoutText = 2
        ppLayoutTitleOnly = 11
        ppLayoutBlank = 12
        ppLayoutVerticalTitleAndText = 27
        ppLayoutVerticalTitleAndTextOverChart = 28
    End Enum

    Public Enum PpSaveAsFileType
        ppSaveAsJPG = 17
        ppSaveAsPNG = 18
        ppSaveAsTIF = 21
    End Enum

    Public Class Application
        Public Event PresentationCloseFinal As EApplication_PresentationCloseFinalEventHandler
        Public Event SlideSelectionChanged As EApplication_SlideSelectionChangedEventHandler
        Public Event SlideShowNextSlide As EApplication_SlideShowNextSlideEventHandler
        Public Event WindowActivate As EApplication_WindowActivateEventHandler

        Public Sub New()
            Presentations = New Presentations(Me)
            AddIns = New AddIns()
            LanguageSettings = New LanguageSettings(Globalization.CultureInfo.CurrentUICulture.LCID)
        End Sub

        ''' <summary>
        ''' Version and Build are fixed in this stub, while PowerPoint reports those of the
        ''' installed copy; Slide.Export also builds its registry path from Version.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Build As String = "16130"
        Public ReadOnly Property LanguageSettings As LanguageSettings
        Public ReadOnly Property Presentations As Presentations
        Public ReadOnly Property AddIns As AddIns

        Public ReadOnly Property ActivePresentation As Presentation
            Get
                If Presentations.Count = 0 Then Throw Fail("No presentation is open.")
                Return Presentations.Active
            End Get
        End Property

        ''' <summary>The window of the active presentation (each presentation has one).</summary>
        Public ReadOnly Property ActiveWindow As DocumentWindow
            Get
                Return ActivePresentation.Window
            End Get
        End Property

        Public Function FileDialog(Type As MsoFileDialogType) As Global.Microsoft.Office.Core.FileDialog
            Return New Global.Microsoft.Office.Core.FileDialog(Type)
        End Function

        Friend Sub OnPresentationClosed(pres As Presentation)
            RaiseEvent PresentationCloseFinal(pres)
        End Sub

        Friend Sub OnSlideSelectionChanged(range As SlideRange)
            RaiseEvent SlideSelectionChanged(range)
        End Sub

        Friend Sub OnWindowActivate(w As DocumentWindow)
            RaiseEvent WindowActivate(w.Presentation, w)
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

        Public Function Add() As Presentation
            Dim pres As New Presentation(_app, Me)
            _items.Add(pres)
            Active = pres
            Return pres
        End Function

        Public Function Open(FileName As String) As Presentation
            Dim pres As New Presentation(_app, Me)
            pres.Load(Path.GetFullPath(FileName.Replace("\", "/")))
            _items.Add(pres)
            Active = pres
            Return pres
        End Function

        ''' <summary>PresentationCloseFinal comes while the presentation is still open.</summary>
        Friend Sub Closed(pres As Presentation)
            _app.OnPresentationClosed(pres)
            _items.Remove(pres)
            If Active Is pres Then Active = _items.LastOrDefault()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Presentation) Implements IEnumerable(Of Presentation).GetEnumerator
            Return _items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class DocumentWindow
        Friend Sub New(pres As Presentation)
            Presentation = pres
            Selection = New Selection(Me)
            ActivePane = New Pane(Me)
        End Sub

        Public ReadOnly Property Presentation As Presentation
        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property ActivePane As Pane
        Public Property ViewType As PpViewType = PpViewType.ppViewNormal

        ''' <summary>Makes its presentation the active one; the host brings its window to the front.</summary>
        Public Sub Activate()
            Presentation.Application.Presentations.Active = Presentation
            Presentation.Application.OnWindowActivate(Me)
        End Sub
    End Class

    ''' <summary>The window's pane; it shows what the window shows.</summary>
    Public Class Pane
        Private ReadOnly _w As DocumentWindow

        Friend Sub New(w As DocumentWindow)
            _w = w
        End Sub

        Public Property ViewType As PpViewType
            Get
                Return _w.ViewType
            End Get
            Set(value As PpViewType)
                _w.ViewType = value
            End Set
        End Property
    End Class

    ''' <summary>What the user (or code through Select) has selected: slides, shapes on them, text in a shape.</summary>
    Public Class Selection
        Private ReadOnly _w As DocumentWindow
        Friend Slides As New List(Of Slide)
        Friend Shapes As New List(Of Shape)
        Friend Text As TextRange

        Friend Sub New(w As DocumentWindow)
            _w = w
        End Sub

        Public ReadOnly Property Type As PpSelectionType
            Get
                Return If(Text IsNot Nothing, PpSelectionType.ppSelectionText, If(Shapes.Count > 0, PpSelectionType.ppSelectionShapes, If(Slides.Count > 0, PpSelectionType.ppSelectionSlides, PpSelectionType.ppSelectionNone)))
            End Get
        End Property

        Public ReadOnly Property SlideRange As SlideRange
            Get
                ' With no slide selected this gives an empty range in this stub, while PowerPoint
                ' throws; the SlideRange members that read the first slide then throw instead.
                Return New SlideRange(Slides)
            End Get
        End Property

        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                If Shapes.Count = 0 Then Throw Fail("Nothing appropriate is currently selected.")
                Return New ShapeRange(Shapes)
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange
            Get
                If Text Is Nothing Then Throw Fail("Nothing appropriate is currently selected.")
                Return Text
            End Get
        End Property

        Public ReadOnly Property TextRange2 As TextRange2
            Get
                Return New TextRange2(TextRange)
            End Get
        End Property

        Public Sub Copy()
            ' Only the first selected shape is copied in this stub, while PowerPoint's
            ' Selection.Copy copies every selected shape.
            If Text IsNot Nothing Then Text.Copy() Else ShapeRange(1).Copy()
        End Sub

        Public Sub Unselect()
            Shapes.Clear()
            Text = Nothing
        End Sub

        ''' <summary>Selects; raises SlideSelectionChanged when the selected slides change.</summary>
        Friend Sub SetTo(slides As IEnumerable(Of Slide), Optional shapes As IEnumerable(Of Shape) = Nothing, Optional text As TextRange = Nothing)
            Dim changed = Not Me.Slides.SequenceEqual(slides)
            Me.Slides = slides.ToList()
            Me.Shapes = If(shapes, Enumerable.Empty(Of Shape)()).ToList()
            Me.Text = text
            If changed Then _w.Presentation.Application.OnSlideSelectionChanged(SlideRange)
        End Sub
    End Class

    ''' <summary>
    ''' A presentation. Its file is XML of this stand-in's own:
    ''' presentation[@lang, @first (first slide number)] / slide[@layout, @section] with tag, shape,
    ''' comment[@author, @date] and notes (text of the notes body and further shapes); see
    ''' Shape.FromXml for shapes.
    ''' </summary>
    Public Class Presentation
        Private ReadOnly _owner As Presentations
        Private _fullName As String
        Friend FirstNumber As Integer = 1

        Friend Sub New(app As Application, owner As Presentations)
            Application = app
            _owner = owner
            Slides = New Slides(Me)
            SectionProperties = New SectionProperties(Me)
            Window = New DocumentWindow(Me)
        End Sub

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Slides As Slides
        Public ReadOnly Property SectionProperties As SectionProperties
        Friend ReadOnly Window As DocumentWindow
        Public Property DefaultLanguageID As MsoLanguageID = MsoLanguageID.msoLanguageIDEnglishUS

        ''' <summary>Full path of the file, or the window name while never saved.</summary>
        Public ReadOnly Property FullName As String
            Get
                ' An unsaved presentation is always named Presentation1 in this stub, while
                ' PowerPoint numbers new presentations Presentation1, Presentation2 and so on.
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
            If _fullName Is Nothing Then Throw Fail("The presentation has never been saved.")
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
            Dim doc = XDocument.Load(file, LoadOptions.PreserveWhitespace)
            DefaultLanguageID = Val(If(doc.Root.@lang, "1033"))
            FirstNumber = Val(If(doc.Root.@first, "1"))
            For Each s In doc.Root.Elements("slide")
                Slides.AddSlide(Slides.Count + 1).Load(s)
            Next
            _fullName = file
            Window.Selection.Slides = Slides.L.Take(1).ToList()
        End Sub

        Private Sub Write(file As String)
            Dim root As New XElement("presentation", New XAttribute("lang", CInt(DefaultLanguageID)), A("first", FirstNumber, FirstNumber = 1), Slides.L.Select(Function(s) s.ToXml()))
            root.Save(file, SaveOptions.DisableFormatting)
        End Sub
    End Class

    ''' <summary>The sections, in the order of their first slide; a slide names its section.</summary>
    Public Class SectionProperties
        Private ReadOnly _pres As Presentation

        Friend Sub New(pres As Presentation)
            _pres = pres
        End Sub

        Private ReadOnly Property Names As List(Of String)
            Get
                ' Sections exist here only as names carried by slides, so a section with no slides
                ' is absent and two sections sharing a name count as one, unlike PowerPoint; a
                ' slide with no section gets SectionIndex 0.
                Return _pres.Slides.L.Select(Function(s) s.Section).Where(Function(n) n IsNot Nothing).Distinct().ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Names.Count
            End Get
        End Property

        Public Function Name(sectionIndex As Integer) As String
            Return Names(sectionIndex - 1)
        End Function

        Friend Function IndexOf(section As String) As Integer
            Return Names.IndexOf(section) + 1
        End Function
    End Class

    ''' <summary>A collection as the object model hands them out: read-only and 1-based.</summary>
    Public MustInherit Class OneBasedList(Of T)
        Implements IEnumerable(Of T)
        Friend L As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Return L(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return L.ToList().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Slides
        Inherits OneBasedList(Of Slide)

        Friend Sub New(parent As Presentation)
            Me.Parent = parent
        End Sub

        Public ReadOnly Property Parent As Presentation

        ''' <summary>All slides, or those of an index or an array of indexes.</summary>
        Public Function Range(Optional Index As Object = Nothing) As SlideRange
            If Index Is Nothing OrElse TypeOf Index Is Global.System.Reflection.Missing Then Return New SlideRange(L)
            If TypeOf Index Is Array Then Return New SlideRange(CType(Index, Collections.IEnumerable).Cast(Of Object)().Select(Function(i) Item(CInt(i))))
            Return New SlideRange({Item(CInt(Index))})
        End Function

        Public Function Add(Index As Integer, Layout As PpSlideLayout) As Slide
            Dim slide = AddSlide(Index)
            slide.Layout = Layout
            Return slide
        End Function

        ''' <summary>
        ''' PowerPoint's AddSlide needs a CustomLayout, but this stub takes only the index and
        ''' leaves the slide on ppLayoutText.
        ''' </summary>
        Public Function AddSlide(Index As Integer) As Slide
            Dim slide As New Slide(Me)
            L.Insert(Index - 1, slide)
            Return slide
        End Function
    End Class

    Public Class Slide
        Private ReadOnly _owner As Slides
        Private ReadOnly _main As Slide
        Private _notes As Slide
        Friend Section As String

        ''' <summary>main is the slide whose notes page this is, if it is one.</summary>
        Friend Sub New(owner As Slides, Optional main As Slide = Nothing)
            _owner = owner
            _main = main
            Shapes = New Shapes(Me)
        End Sub

        Public ReadOnly Property Tags As New Tags
        Public ReadOnly Property Shapes As Shapes
        Public ReadOnly Property Comments As New Comments
        Public Property Layout As PpSlideLayout = PpSlideLayout.ppLayoutText
        Public ReadOnly Property HasNotesPage As MsoTriState = MsoTriState.msoTrue

        Friend ReadOnly Property Main As Slide
            Get
                Return If(_main, Me)
            End Get
        End Property

        Friend ReadOnly Property Presentation As Presentation
            Get
                Return _owner.Parent
            End Get
        End Property

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return _owner.L.IndexOf(Main) + 1
            End Get
        End Property

        Public ReadOnly Property SlideNumber As Integer
            Get
                Return SlideIndex + Presentation.FirstNumber - 1
            End Get
        End Property

        Public ReadOnly Property SectionIndex As Integer
            Get
                Return Presentation.SectionProperties.IndexOf(Section)
            End Get
        End Property

        ''' <summary>The notes page: placeholder 1 is the slide image, placeholder 2 the notes body.</summary>
        Public ReadOnly Property NotesPage As SlideRange
            Get
                If _notes Is Nothing Then
                    _notes = New Slide(_owner, Me)
                    _notes.Shapes.Add(MsoShapeType.msoPlaceholder, PpPlaceholderType.ppPlaceholderTitle, "Slide Image Placeholder 1")
                    _notes.Shapes.Add(MsoShapeType.msoPlaceholder, PpPlaceholderType.ppPlaceholderBody, "Notes Placeholder 2")
                End If
                Return New SlideRange({_notes})
            End Get
        End Property

        Public Sub [Select]()
            Presentation.Window.Selection.SetTo({Main})
        End Sub

        ''' <summary>
        ''' Writes a picture of the slide in the format the filter or extension names: scaled, or else at the
        ''' user's ExportBitmapResolution (96 dpi, 1280 x 720, when unset).
        ''' </summary>
        Public Sub Export(Path As String, FilterName As String, Optional ScaleWidth As Integer = 0, Optional ScaleHeight As Integer = 0)
            Dim dpi = CInt(If(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" & Presentation.Application.Version & "\PowerPoint\Options", "ExportBitmapResolution", Nothing), 96))
            Dim w = If(ScaleWidth > 0, ScaleWidth, CInt(SlideWidth * dpi / 72))
            ' Without ScaleHeight the height is always 9/16 of the width in this stub (1280 wide
            ' gives 720), whatever the slide's proportions, while PowerPoint keeps the slide's own
            ' aspect ratio.
            SavePicture(Path, FilterName, w, If(ScaleHeight > 0, ScaleHeight, w * 9 \ 16), Sub(g) Shapes.L.ForEach(Sub(s) s.Draw(g, w / SlideWidth, 0, 0)))
        End Sub

        Friend Sub Load(x As XElement)
            Layout = Val(If(x.@layout, "2"))
            Section = x.@section
            Tags.Load(x)
            Shapes.Load(x)
            Comments.L.AddRange(x.Elements("comment").Select(Function(c) New Comment(c.@author, Date.Parse(If(c.@date, "2000-01-01"), Globalization.CultureInfo.InvariantCulture), Dec(c.Value))))
            Dim n = x.Element("notes")
            If n Is Nothing Then Return
            NotesPage.Shapes(2).Frame.Load(n.Element("text"))
            _notes.Shapes.Load(n)
        End Sub

        Friend Function ToXml() As XElement
            Return New XElement("slide", A("layout", CInt(Layout)), A("section", Section), Tags.ToXml(), Shapes.L.Select(Function(s) s.ToXml()),
                                Comments.L.Select(Function(c) New XElement("comment", A("author", c.Author), A("date", c.DateTime.ToString("s")), Enc(c.Text))),
                                If(_notes Is Nothing, Nothing, New XElement("notes", _notes.Shapes(2).Frame.ToXml("text"), _notes.Shapes.L.Skip(2).Select(Function(s) s.ToXml()))))
        End Function
    End Class

    ''' <summary>Some slides, as the selection or Slides.Range hands them out.</summary>
    Public Class SlideRange
        Inherits OneBasedList(Of Slide)

        Friend Sub New(slides As IEnumerable(Of Slide))
            L.AddRange(slides)
        End Sub

        ''' <summary>The tags of the first slide in the range.</summary>
        Public ReadOnly Property Tags As Tags
            Get
                Return L(0).Tags
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return L(0).Shapes
            End Get
        End Property

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return L(0).SlideIndex
            End Get
        End Property

        Public Sub [Select]()
            L(0).Presentation.Window.Selection.SetTo(L.Select(Function(s) s.Main))
        End Sub
    End Class

    Public Class ShapeRange
        Inherits OneBasedList(Of Shape)

        Friend Sub New(shapes As IEnumerable(Of Shape))
            L.AddRange(shapes)
        End Sub
    End Class

    ''' <summary>Name/value pairs on a slide or shape; names are kept upper case as PowerPoint does.</summary>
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

    Public Class Comments
        Inherits OneBasedList(Of Comment)
    End Class

    Public Class Comment
        Friend Sub New(author As String, [date] As Date, text As String)
            Me.Author = author
            DateTime = [date]
            Me.Text = text
        End Sub

        Public ReadOnly Property Author As String
        Public ReadOnly Property DateTime As Date
        Public ReadOnly Property Text As String
    End Class

End Namespace
