' Stand-in for the PowerPoint object model (Microsoft.Office.Interop.PowerPoint), continued: shapes
' (text boxes, placeholders, tables, charts, SmartArt, media, pictures, groups), their text with
' paragraphs, words and character formatting, the clipboard and picture export.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    ''' <summary>
    ''' Imitates the shapes on a slide. Shapes are built from XML by Shape.FromXml and written back
    ''' by ToXml. Text lives in a TextFrame as a string with one formatting array per character,
    ''' which TextRange slices with regular expressions. Pictures are exported by drawing the shape
    ''' onto a bitmap.
    ''' </summary>
    Public Enum PpPlaceholderType
        ppPlaceholderTitle = 1
        ppPlaceholderBody = 2
        ppPlaceholderCenterTitle = 3
        ppPlaceholderSubtitle = 4
        ppPlaceholderVerticalTitle = 5
        ppPlaceholderSlideNumber = 13
        ppPlaceholderDate = 16
    End Enum

    Public Enum PpShapeFormat
        ppShapeFormatGIF = 0
        ppShapeFormatJPG = 1
        ppShapeFormatPNG = 2
        ppShapeFormatBMP = 3
        ''' <summary>
        ''' This enum has no ppShapeFormatWMF (4), which PowerPoint defines, so Export throws for 4
        ''' here.
        ''' </summary>
        ppShapeFormatEMF = 5
    End Enum

    Public Enum PpExportMode
        ppRelativeToSlide = 1
    End Enum

    Public Class Shapes
        Inherits OneBasedList(Of Shape)
        Private ReadOnly _slide As Slide

        Friend Sub New(slide As Slide)
            _slide = slide
        End Sub

        Public ReadOnly Property Placeholders As Placeholders
            Get
                Return New Placeholders(L.Where(Function(s) s.Type = MsoShapeType.msoPlaceholder))
            End Get
        End Property

        ''' <summary>A picture from a file, linked or embedded; -1 sizes take the picture's own size.</summary>
        Public Function AddPicture(FileName As String, LinkToFile As MsoTriState, SaveWithDocument As MsoTriState, Left As Single, Top As Single, Optional Width As Single = -1, Optional Height As Single = -1) As Shape
            If LinkToFile = MsoTriState.msoFalse AndAlso SaveWithDocument = MsoTriState.msoFalse Then Throw Fail("A picture must be linked or saved with the document.")
            Dim bytes = File.ReadAllBytes(Native(FileName))
            Dim s = Add(If(LinkToFile = MsoTriState.msoFalse, MsoShapeType.msoPicture, MsoShapeType.msoLinkedPicture))
            s.Src = If(LinkToFile = MsoTriState.msoFalse, Nothing, FileName)
            s.Data = If(SaveWithDocument = MsoTriState.msoFalse, Nothing, bytes)
            Using img = Image.FromStream(New MemoryStream(bytes))
                ' A file that gives no resolution is taken at 96 dpi, as Windows takes it.
                Dim dpiX = If(img.HorizontalResolution > 0, img.HorizontalResolution, 96)
                Dim dpiY = If(img.VerticalResolution > 0, img.VerticalResolution, 96)
                s.Place(Left, Top, If(Width < 0, img.Width * 72 / dpiX, Width), If(Height < 0, img.Height * 72 / dpiY, Height))
            End Using
            Return s
        End Function

        Friend Function Add(kind As MsoShapeType, Optional ph As PpPlaceholderType = 0, Optional name As String = Nothing) As Shape
            Dim s As New Shape(_slide, Nothing) With {.Kind = kind, .Ph = ph, .Name = If(name, ShapeName(kind, L.Count + 1))}
            If kind = MsoShapeType.msoPlaceholder Then s.Frame = New TextFrame(s)
            L.Add(s)
            Return s
        End Function

        Friend Sub Load(x As XElement)
            L.AddRange(x.Elements("shape").Select(Function(e) Shape.FromXml(e, _slide, Nothing)))
        End Sub
    End Class

    Public Class Placeholders
        Inherits OneBasedList(Of Shape)

        Friend Sub New(shapes As IEnumerable(Of Shape))
            L.AddRange(shapes)
        End Sub
    End Class

    Public Class GroupShapes
        Inherits OneBasedList(Of Shape)

        Friend Sub New(shapes As List(Of Shape))
            L = shapes
        End Sub
    End Class

    Public Class Shape
        Friend ReadOnly Slide As Slide
        ''' <summary>The group, SmartArt or table this shape is part of.</summary>
        Friend ReadOnly Group As Shape
        Friend Kind As MsoShapeType
        Friend Ph As PpPlaceholderType
        ''' <summary>What a placeholder holds.</summary>
        Friend Holds As MsoShapeType = MsoShapeType.msoAutoShape
        Friend Frame As TextFrame
        Friend Cells As List(Of List(Of Shape))
        Friend Items As List(Of Shape)
        Friend Src As String
        Friend Data As Byte()
        Private _w, _h, _originalHeight As Single

        Friend Sub New(slide As Slide, group As Shape)
            Me.Slide = slide
            Me.Group = group
        End Sub

        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Title As String = ""
        Public Property AlternativeText As String = ""
        Public ReadOnly Property Tags As New Tags
        Public Property LockAspectRatio As MsoTriState = MsoTriState.msoFalse

        ''' <summary>With LockAspectRatio on, the height follows.</summary>
        Public Property Width As Single
            Get
                Return _w
            End Get
            Set(value As Single)
                If LockAspectRatio = MsoTriState.msoTrue AndAlso _w > 0 Then _h *= value / _w
                _w = value
            End Set
        End Property

        Public Property Height As Single
            Get
                Return _h
            End Get
            Set(value As Single)
                If LockAspectRatio = MsoTriState.msoTrue AndAlso _h > 0 Then _w *= value / _h
                _h = value
            End Set
        End Property

        Public ReadOnly Property Type As MsoShapeType
            Get
                Return Kind
            End Get
        End Property

        Private ReadOnly Property Content As MsoShapeType
            Get
                Return If(Kind = MsoShapeType.msoPlaceholder, Holds, Kind)
            End Get
        End Property

        Public ReadOnly Property PlaceholderFormat As PlaceholderFormat
            Get
                If Kind <> MsoShapeType.msoPlaceholder Then Throw Fail("This shape is not a placeholder.")
                Return New PlaceholderFormat(Ph, Holds)
            End Get
        End Property

        Public ReadOnly Property HasTextFrame As MsoTriState
            Get
                Return Tri(Frame IsNot Nothing)
            End Get
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                If Frame Is Nothing Then Throw Fail("This shape has no text frame.")
                Return Frame
            End Get
        End Property

        Public ReadOnly Property TextFrame2 As TextFrame2
            Get
                Return New TextFrame2(TextFrame)
            End Get
        End Property

        Public ReadOnly Property HasTable As MsoTriState
            Get
                Return Tri(Cells IsNot Nothing)
            End Get
        End Property

        Public ReadOnly Property Table As Table
            Get
                If Cells Is Nothing Then Throw Fail("This shape has no table.")
                Return New Table(Cells)
            End Get
        End Property

        Public ReadOnly Property HasChart As MsoTriState
            Get
                Return Tri(Content = MsoShapeType.msoChart)
            End Get
        End Property

        Public ReadOnly Property HasSmartArt As MsoTriState
            Get
                Return Tri(Content = MsoShapeType.msoSmartArt)
            End Get
        End Property

        Public ReadOnly Property GroupItems As GroupShapes
            Get
                If Items Is Nothing Then Throw Fail("This shape is not a group.")
                Return New GroupShapes(Items)
            End Get
        End Property

        Public ReadOnly Property LinkFormat As LinkFormat
            Get
                If Content <> MsoShapeType.msoLinkedPicture Then Throw Fail("This shape is not linked.")
                Return New LinkFormat(Me)
            End Get
        End Property

        ''' <summary>The shape on the slide that holds this one.</summary>
        Friend ReadOnly Property Root As Shape
            Get
                Return If(Group Is Nothing, Me, Group.Root)
            End Get
        End Property

        Public Sub [Select](Optional Replace As MsoTriState = MsoTriState.msoTrue)
            Dim sel = Slide.Presentation.Window.Selection
            sel.SetTo({Slide.Main}, If(Replace = MsoTriState.msoFalse, sel.Shapes, New List(Of Shape)).Union({Root}))
        End Sub

        Public Sub Delete()
            If Group Is Nothing Then Slide.Shapes.L.Remove(Me) Else Group.Items?.Remove(Me)
            Slide.Presentation.Window.Selection.Shapes.Remove(Me)
        End Sub

        ''' <summary>Puts the shape's text and a picture of it (as a file) on the clipboard.</summary>
        Public Sub Copy()
            ' In this stub the clipboard gets only plain text and a temporary PNG as a file drop,
            ' unlike PowerPoint, which puts the shape itself on the clipboard.
            Dim pic = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
            Export(pic, PpShapeFormat.ppShapeFormatPNG)
            Dim d As New DataObject(DataFormats.UnicodeText, AllText())
            d.SetFileDropList(New Specialized.StringCollection From {pic})
            Clipboard.SetDataObject(d, True)
        End Sub

        Public Sub ScaleHeight(Factor As Single, RelativeToOriginalSize As MsoTriState, Optional fScale As MsoScaleFrom = MsoScaleFrom.msoScaleFromTopLeft)
            Dim w = _w, h = _h
            ' This stub lets any shape scale relative to its original size, whereas PowerPoint
            ' accepts msoTrue here only for pictures and OLE objects and raises an error
            ' otherwise.
            Height = Factor * If(RelativeToOriginalSize = MsoTriState.msoFalse, h, _originalHeight)
            Left += (w - _w) * fScale / 2
            Top += (h - _h) * fScale / 2
        End Sub

        ''' <summary>Writes a picture of the shape at its size (or scaled); Filter or the extension picks the format.</summary>
        Public Sub Export(PathName As String, Filter As PpShapeFormat, Optional ScaleWidth As Integer = 0, Optional ScaleHeight As Integer = 0, Optional ExportMode As PpExportMode = PpExportMode.ppRelativeToSlide)
            If Not [Enum].IsDefined(GetType(PpShapeFormat), Filter) Then Throw Fail("The value is out of range.")
            ' This stub ignores ExportMode and draws only the picture bytes, or else a gray box
            ' with plain text, not the shape as PowerPoint renders it. The default size is points
            ' times 4/3, which is pixels at 96 dpi, so 300 x 150 points gives 400 x 200.
            Dim w = If(ScaleWidth > 0, ScaleWidth, Math.Max(1, CInt(_w * 4 / 3)))
            SavePicture(PathName, [Enum].GetName(GetType(PpShapeFormat), Filter), w, If(ScaleHeight > 0, ScaleHeight, Math.Max(1, CInt(_h * 4 / 3))), Sub(g) Draw(g, w / Math.Max(_w, 1), Left, Top))
        End Sub

        Friend Sub Place(x As Single, y As Single, w As Single, h As Single)
            Left = x
            Top = y
            _w = w
            _h = h
            _originalHeight = h
        End Sub

        ''' <summary>The text of the shape, its table cells and its group items, one per paragraph.</summary>
        Friend Function AllText() As String
            Dim parts As New List(Of String)
            If Frame IsNot Nothing Then parts.Add(Frame.Text)
            If Cells IsNot Nothing Then parts.AddRange(Cells.SelectMany(Function(r) r).Select(Function(c) c.AllText()))
            If Items IsNot Nothing Then parts.AddRange(Items.Select(Function(i) i.AllText()))
            Return String.Join(vbCr, parts.Where(Function(p) p <> ""))
        End Function

        ''' <summary>Draws the shape scaled by k with (x0, y0) at the origin: its picture, else a frame with its text.</summary>
        Friend Sub Draw(g As Graphics, k As Single, x0 As Single, y0 As Single)
            Dim r As New RectangleF((Left - x0) * k, (Top - y0) * k, _w * k, _h * k)
            Dim bytes = If(Data, If(Src IsNot Nothing AndAlso File.Exists(Native(Src)), File.ReadAllBytes(Native(Src)), Nothing))
            If bytes IsNot Nothing Then
                Using img = Image.FromStream(New MemoryStream(bytes))
                    g.DrawImage(img, r)
                End Using
                Return
            End If
            g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width, r.Height)
            Using f As New Drawing.Font(FontFamily.GenericSansSerif, Math.Max(1, 18 * k), GraphicsUnit.Pixel)
                g.DrawString(AllText().Replace(vbCr, vbLf), f, Brushes.Black, r)
            End Using
        End Sub

        ''' <summary>
        ''' shape[@type (MsoShapeType, default msoAutoShape), @ph (PpPlaceholderType), @holds (what a
        ''' placeholder holds), @name, @x, @y, @w, @h (points), @title, @alt, @src (link), @data
        ''' (embedded picture, base64)] with tag, text (its text frame: text and r runs with @b, @color,
        ''' @font, @size, @lang), row/cell (a table; a cell holds text as text does) and shape (group
        ''' items or SmartArt nodes).
        ''' </summary>
        Friend Shared Function FromXml(x As XElement, slide As Slide, group As Shape) As Shape
            Dim s As New Shape(slide, group) With {.Kind = Val(If(x.@type, "1")), .Ph = Val(x.@ph), .Holds = Val(If(x.@holds, "1")), .Title = If(x.@title, ""), .AlternativeText = If(x.@alt, ""), .Src = x.@src}
            s.Name = If(x.@name, ShapeName(s.Kind, x.ElementsBeforeSelf("shape").Count() + 1))
            s.Place(Val(x.@x), Val(x.@y), Val(x.@w), Val(x.@h))
            If x.@data IsNot Nothing Then s.Data = Convert.FromBase64String(x.@data)
            s.Tags.Load(x)
            If x.Element("text") IsNot Nothing OrElse {MsoShapeType.msoAutoShape, MsoShapeType.msoCallout, MsoShapeType.msoComment, MsoShapeType.msoTextBox}.Contains(s.Content) Then
                s.Frame = New TextFrame(s)
                s.Frame.Load(x.Element("text"))
            End If
            If x.Element("row") IsNot Nothing OrElse s.Content = MsoShapeType.msoTable Then
                s.Cells = x.Elements("row").Select(Function(r) r.Elements("cell").Select(Function(c) Cell.FromXml(c, s)).ToList()).ToList()
            End If
            If x.Element("shape") IsNot Nothing OrElse s.Content = MsoShapeType.msoGroup OrElse s.Content = MsoShapeType.msoSmartArt Then
                s.Items = x.Elements("shape").Select(Function(e) FromXml(e, slide, s)).ToList()
            End If
            Return s
        End Function

        Friend Function ToXml() As XElement
            Return New XElement("shape", A("type", CInt(Kind)), A("ph", CInt(Ph), Ph = 0), A("holds", CInt(Holds), Kind <> MsoShapeType.msoPlaceholder), A("name", Name),
                                A("x", Left), A("y", Top), A("w", _w), A("h", _h), A("title", Title), A("alt", AlternativeText), A("src", Src),
                                A("data", If(Data Is Nothing, Nothing, Convert.ToBase64String(Data))), Tags.ToXml(), Frame?.ToXml("text"),
                                Cells?.Select(Function(r) New XElement("row", r.Select(Function(c) c.Frame.ToXml("cell")))), Items?.Select(Function(i) i.ToXml()))
        End Function
    End Class

    Public Class PlaceholderFormat
        Friend Sub New(type As PpPlaceholderType, contained As MsoShapeType)
            Me.Type = type
            ContainedType = contained
        End Sub

        Public ReadOnly Property Type As PpPlaceholderType
        Public ReadOnly Property ContainedType As MsoShapeType
    End Class

    Public Class LinkFormat
        Private ReadOnly _s As Shape

        Friend Sub New(s As Shape)
            _s = s
        End Sub

        Public Property SourceFullName As String
            Get
                Return _s.Src
            End Get
            Set(value As String)
                _s.Src = value
            End Set
        End Property

        ''' <summary>Reads the linked file again into a picture saved with the document.</summary>
        Public Sub Update()
            ' Only the copy saved with the document is refreshed, so a picture that is only linked
            ' is left as it is, whereas PowerPoint refreshes linked pictures from their source.
            If _s.Data IsNot Nothing AndAlso File.Exists(Native(_s.Src)) Then _s.Data = File.ReadAllBytes(Native(_s.Src))
        End Sub
    End Class

    Public Class Table
        Private ReadOnly _cells As List(Of List(Of Shape))

        Friend Sub New(cells As List(Of List(Of Shape)))
            _cells = cells
        End Sub

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(_cells.Count)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(If(_cells.Count = 0, 0, _cells.Max(Function(r) r.Count)))
            End Get
        End Property

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            ' An out-of-range row or column raises the list's ArgumentOutOfRangeException here,
            ' not the COMException PowerPoint raises.
            Return New Cell(_cells(Row - 1)(Column - 1))
        End Function
    End Class

    Public Class Rows
        Friend Sub New(count As Integer)
            Me.Count = count
        End Sub

        Public ReadOnly Property Count As Integer
    End Class

    Public Class Columns
        Friend Sub New(count As Integer)
            Me.Count = count
        End Sub

        Public ReadOnly Property Count As Integer
    End Class

    Public Class Cell
        Friend Sub New(shape As Shape)
            Me.Shape = shape
        End Sub

        Public ReadOnly Property Shape As Shape

        Friend Shared Function FromXml(x As XElement, table As Shape) As Shape
            Dim s As New Shape(table.Slide, table) With {.Kind = MsoShapeType.msoAutoShape, .Name = table.Name}
            s.Frame = New TextFrame(s)
            s.Frame.Load(x)
            Return s
        End Function
    End Class

    ''' <summary>A shape's text with the formatting of each character (values in Attr order, Nothing for the default).</summary>
    Public Class TextFrame
        Friend Shared ReadOnly Attr As String() = {"b", "color", "font", "size", "lang"}
        Friend ReadOnly Shape As Shape
        Friend Text As String = ""
        Friend Fmt As New List(Of String())

        Friend Sub New(shape As Shape)
            Me.Shape = shape
        End Sub

        Public ReadOnly Property HasText As MsoTriState
            Get
                Return Tri(Text <> "")
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange
            Get
                Return New TextRange(Me, 0, -1)
            End Get
        End Property

        ''' <summary>New text takes the formatting of the first character it replaces or follows.</summary>
        Friend Sub Replace(start As Integer, length As Integer, s As String)
            Dim f = If(Fmt.Count = 0, New String(4) {}, Fmt(Math.Max(0, If(length > 0, start, start - 1))))
            Text = Text.Remove(start, length).Insert(start, s)
            Fmt.RemoveRange(start, length)
            Fmt.InsertRange(start, Enumerable.Repeat(f, s.Length))
        End Sub

        Friend Sub Load(x As XElement)
            If x Is Nothing Then Return
            For Each n In x.Nodes()
                Dim r = TryCast(n, XElement)
                Dim f = If(r Is Nothing, New String(4) {}, Attr.Select(Function(k) r.Attribute(k)?.Value).ToArray())
                Dim t = Dec(If(r Is Nothing, TryCast(n, XText)?.Value, r.Value))
                Replace(Text.Length, 0, t)
                For i = Text.Length - t.Length To Text.Length - 1
                    Fmt(i) = f
                Next
            Next
        End Sub

        Friend Function ToXml(name As String) As XElement
            Dim x As New XElement(name)
            Dim i = 0
            While i < Text.Length
                Dim j = i + 1
                While j < Text.Length AndAlso Fmt(j).SequenceEqual(Fmt(i))
                    j += 1
                End While
                Dim f = Fmt(i), t = Enc(Text.Substring(i, j - i))
                x.Add(If(f.All(Function(v) v Is Nothing), CObj(t), New XElement("r", Attr.Select(Function(n, k) A(n, f(k))), t)))
                i = j
            End While
            Return x
        End Function
    End Class

    ''' <summary>Some of a text frame's characters; Count is the number of paragraphs or words it was taken as.</summary>
    Public Class TextRange
        Friend ReadOnly Frame As TextFrame
        Private _s, _n As Integer
        Private _whole As Boolean

        Friend Sub New(frame As TextFrame, start As Integer, length As Integer, Optional count As Integer = 1)
            Me.Frame = frame
            _s = start
            _n = length
            Me.Count = count
        End Sub

        Public ReadOnly Property Count As Integer

        Public ReadOnly Property Parent As Object
            Get
                Return Frame
            End Get
        End Property

        ''' <summary>1-based, as in PowerPoint.</summary>
        Public ReadOnly Property Start As Integer
            Get
                Clamp()
                Return _s + 1
            End Get
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Clamp()
                Return _n
            End Get
        End Property

        Public Property Text As String
            Get
                Clamp()
                Return Frame.Text.Substring(_s, _n)
            End Get
            Set(value As String)
                Clamp()
                Frame.Replace(_s, _n, If(value, ""))
                _n = If(value, "").Length
            End Set
        End Property

        Public ReadOnly Property Font As New Font(Me)

        Public Property LanguageID As MsoLanguageID
            Get
                Return Val(If(Attr(4), CStr(CInt(Frame.Shape.Slide.Presentation.DefaultLanguageID))))
            End Get
            Set(value As MsoLanguageID)
                SetAttr(4, CStr(CInt(value)))
            End Set
        End Property

        ''' <summary>A paragraph includes its closing paragraph mark; omitted Start and Length mean all.</summary>
        Public Function Paragraphs(Optional Start As Integer = -1, Optional Length As Integer = -1) As TextRange
            Return Part("(?<=^|\r)[^\r]*\r?", Start, Length)
        End Function

        ''' <summary>A word includes the spaces after it.</summary>
        Public Function Words(Optional Start As Integer = -1, Optional Length As Integer = -1) As TextRange
            Return Part("\S+[ \t]*", Start, Length)
        End Function

        Public Function Characters(Optional Start As Integer = -1, Optional Length As Integer = -1) As TextRange
            Return Part("(?s).", Start, Length)
        End Function

        Public Sub [Select]()
            Dim s = Frame.Shape
            s.Slide.Presentation.Window.Selection.SetTo({s.Slide.Main}, {s.Root}, Me)
        End Sub

        Public Sub Copy()
            ' Only plain text reaches the clipboard, without the character formatting PowerPoint
            ' copies along with it.
            Clipboard.SetDataObject(New DataObject(DataFormats.UnicodeText, Text), True)
        End Sub

        ''' <summary>Replaces this text with the clipboard's.</summary>
        Public Function Paste() As TextRange
            ' This stub pastes only plain text, so the new text takes the formatting of the text
            ' it replaces, whereas PowerPoint pastes the clipboard's formatted content.
            Text = Clipboard.GetText().Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            Return Me
        End Function

        Public Sub Delete()
            Text = ""
        End Sub

        Friend Function Attr(k As Integer) As String
            Return Attrs(k).FirstOrDefault()
        End Function

        Friend Function Attrs(k As Integer) As IEnumerable(Of String)
            Clamp()
            Return Frame.Fmt.Skip(_s).Take(_n).Select(Function(f) f(k))
        End Function

        Friend Sub SetAttr(k As Integer, value As String)
            Clamp()
            For i = _s To _s + _n - 1
                Dim f = CType(Frame.Fmt(i).Clone(), String())
                f(k) = value
                Frame.Fmt(i) = f
            Next
        End Sub

        ''' <summary>A frame's whole range (length -1) follows the text as it changes.</summary>
        Private Sub Clamp()
            If _whole OrElse _n < 0 Then _whole = True : _s = 0 : _n = Frame.Text.Length
            _s = Math.Min(_s, Frame.Text.Length)
            _n = Math.Min(_n, Frame.Text.Length - _s)
        End Sub

        ''' <summary>Units s to s + n - 1 of those the pattern matches in this range.</summary>
        Private Function Part(pattern As String, s As Integer, n As Integer) As TextRange
            Dim units = Regex.Matches(Text, pattern).Cast(Of Match)().Select(Function(m) {_s + m.Index, m.Length}).ToList()
            If s < 1 Then
                s = 1
                If n < 0 Then n = units.Count
            ElseIf n < 0 Then
                n = 1
            End If
            Dim e = Math.Min(s + n - 1, units.Count)
            If e < s Then Return New TextRange(Frame, If(s <= units.Count, units(s - 1)(0), _s + _n), 0, 0)
            Return New TextRange(Frame, units(s - 1)(0), units(e - 1)(0) + units(e - 1)(1) - units(s - 1)(0), e - s + 1)
        End Function
    End Class

    Public Class Font
        Private ReadOnly _r As TextRange

        Friend Sub New(r As TextRange)
            _r = r
        End Sub

        Public Property Bold As MsoTriState
            Get
                Dim v = _r.Attrs(0).Distinct().ToList()
                Return If(v.Count > 1, MsoTriState.msoTriStateMixed, Tri(v.FirstOrDefault() = "1"))
            End Get
            Set(value As MsoTriState)
                _r.SetAttr(0, If(value = MsoTriState.msoFalse, Nothing, "1"))
            End Set
        End Property

        Public ReadOnly Property Color As ColorFormat
            Get
                Return New ColorFormat(_r)
            End Get
        End Property
    End Class

    Public Class ColorFormat
        Private ReadOnly _r As TextRange

        Friend Sub New(r As TextRange)
            _r = r
        End Sub

        Public Property RGB As Integer
            Get
                Return Val(_r.Attr(1))
            End Get
            Set(value As Integer)
                _r.SetAttr(1, If(value = 0, Nothing, CStr(value)))
            End Set
        End Property
    End Class

    Friend Module Util
        Friend Const SlideWidth As Single = 960

        Friend Function Tri(b As Boolean) As MsoTriState
            Return If(b, MsoTriState.msoTrue, MsoTriState.msoFalse)
        End Function

        Friend Function Fail(message As String) As Exception
            Return New Global.System.Runtime.InteropServices.COMException(message)
        End Function

        ''' <summary>An attribute, or Nothing (no attribute) when omitted or the value is empty.</summary>
        Friend Function A(name As String, value As Object, Optional omit As Boolean = False) As XAttribute
            Return If(omit OrElse value Is Nothing OrElse value.Equals(""), Nothing, New XAttribute(name, value))
        End Function

        Friend Function ShapeName(kind As MsoShapeType, n As Integer) As String
            Return If([Enum].GetName(GetType(MsoShapeType), kind), "msoShape").Substring(3) & " " & n
        End Function

        ''' <summary>A Windows path as a path of this machine.</summary>
        Friend Function Native(p As String) As String
            Return p.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        ''' <summary>Text as XML keeps it: paragraph marks as line feeds, line breaks as U+2028.</summary>
        Friend Function Enc(t As String) As String
            Return t.Replace(vbCr, vbLf).Replace(vbVerticalTab, ChrW(&H2028))
        End Function

        Friend Function Dec(t As String) As String
            Return If(t, "").Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Replace(ChrW(&H2028), vbVerticalTab)
        End Function

        ''' <summary>Draws a w x h picture and writes it in the format hint or the extension names (PNG when none).</summary>
        Friend Sub SavePicture(file As String, hint As String, w As Integer, h As Integer, draw As Action(Of Graphics))
            Dim names = {"JP", "GIF", "BMP", "BITMAP", "TIF", "PNG", "PORTABLE", "EMF", "METAFILE"}
            ' EMF and METAFILE map to PNG, so an EMF export writes PNG data here, where PowerPoint
            ' writes a metafile.
            Dim formats = {ImageFormat.Jpeg, ImageFormat.Gif, ImageFormat.Bmp, ImageFormat.Bmp, ImageFormat.Tiff, ImageFormat.Png, ImageFormat.Png, ImageFormat.Png, ImageFormat.Png}
            Dim i = Array.FindIndex(names, Function(n) If(hint, "").ToUpperInvariant().Contains(n))
            If i < 0 Then i = Array.FindIndex(names, Function(n) IO.Path.GetExtension(file).ToUpperInvariant().Contains(n))
            Using bmp As New Bitmap(w, h), g = Graphics.FromImage(bmp), s = IO.File.Create(Native(file))
                g.Clear(Color.White)
                draw(g)
                bmp.Save(s, If(i < 0, ImageFormat.Png, formats(i)))
            End Using
        End Sub
    End Module

End Namespace
