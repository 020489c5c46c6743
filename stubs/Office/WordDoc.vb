' Stand-in for Word's documents (Microsoft.Office.Interop.Word.Document). A story (the body, or a
' header or footer) is one string with a format per character, as Word keeps character positions:
' a paragraph ends with Chr(13), a table cell with an end-of-cell mark and a row with an end-of-row
' mark (both read back as Chr(13) & Chr(7)), an inline picture is one character. Tables, fields and
' tables of contents are marked in the formats of their characters. A document is saved to and
' opened from a small XML file of this stand-in's own: runs, paragraph and cell marks, pictures,
' tables, fields, headers and footers, variables, bookmarks and page settings.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Word

    ''' <summary>The formatting of characters; shared between them and never changed once made.</summary>
    Friend Class Fmt
        Inherits Dictionary(Of String, Object)
        Friend Shared ReadOnly Plain As New Fmt

        Friend Sub New()
        End Sub

        Friend Sub New(f As Fmt)
            MyBase.New(f)
        End Sub

        Friend Function [With](k As String, x As Object) As Fmt
            If Equals(V(k), x) Then Return Me
            Dim n As New Fmt(Me)
            If x Is Nothing Then n.Remove(k) Else n(k) = x
            Return n
        End Function

        Friend Function V(k As String) As Object
            Dim o As Object = Nothing
            TryGetValue(k, o)
            Return o
        End Function
    End Class

    ''' <summary>Something that owns a stretch of characters (a table, field or table of contents).</summary>
    Friend Interface IAnchor
        Function Copy(st As Story) As IAnchor
        Function ToXml(id As Integer) As XElement
    End Interface

    ''' <summary>A class whose settings are saved with the document.</summary>
    Friend Interface IKept
    End Interface

    Friend Class Story
        Friend Const Cr As Char = ChrW(13), CellMark As Char = ChrW(7), RowMark As Char = ChrW(&HE000), PicChar As Char = ChrW(1)
        Friend Shared ReadOnly Keys As String() = {"Tbl", "Fld", "Toc"}
        Friend ReadOnly Doc As Document
        Friend ReadOnly T As New StringBuilder(vbCr)
        Friend ReadOnly F As New List(Of Fmt) From {Fmt.Plain}
        Friend ReadOnly Live As New List(Of WeakReference(Of Range))
        Friend Ver As Integer
        Private ReadOnly _hint As New Dictionary(Of Object, Integer)

        Friend Sub New(doc As Document)
            Me.Doc = doc
        End Sub

        Friend ReadOnly Property Len As Integer
            Get
                Return T.Length
            End Get
        End Property

        Friend Function R(s As Integer, e As Integer) As Range
            Return New Range(Me, s, e)
        End Function

        Friend Shared Function IsEnd(c As Char) As Boolean
            Return c = Cr OrElse c = CellMark OrElse c = RowMark
        End Function

        ''' <summary>The text as Word gives it: cell and row ends read as Chr(13) &amp; Chr(7).</summary>
        Friend Function Shown(s As Integer, e As Integer) As String
            Return T.ToString(s, e - s).Replace(CellMark, vbCr & CellMark).Replace(RowMark, vbCr & CellMark)
        End Function

        ''' <summary>The text for a reader: lines, cells parted by tabs, pictures by name.</summary>
        Friend Function Display(s As Integer, e As Integer, pics As Boolean) As String
            Dim sb As New StringBuilder
            For i = s To e - 1
                Select Case T(i)
                    Case Cr, RowMark, vbVerticalTab, vbFormFeed : sb.Append(vbCrLf)
                    Case CellMark : sb.Append(vbTab)
                    Case PicChar : If pics Then sb.Append("[" & DirectCast(F(i).V("Pic"), Picture).Name & "]")
                    Case Else : sb.Append(T(i))
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>1 + the page breaks before p.</summary>
        Friend Function Page(p As Integer) As Integer
            ' Only manual page breaks (form feeds) start a page here; Word also starts a new page
            ' wherever text fills the previous one, so its page numbers can be higher.
            Return 1 + T.ToString(0, p).Count(Function(c) c = vbFormFeed)
        End Function

        ''' <summary>Where the characters owned by o (always together) begin and end ({-1, -1} when none).</summary>
        Friend Function Span(o As Object, k As String) As Integer()
            Dim s = -1, e = -1, h = 0
            If _hint.TryGetValue(o, h) AndAlso (h >= Len OrElse F(h).V(k) IsNot o) Then h = 0
            While h > 0 AndAlso F(h - 1).V(k) Is o
                h -= 1
            End While
            For i = h To Len - 1
                If F(i).V(k) Is o Then
                    If s < 0 Then s = i
                    e = i + 1
                ElseIf s >= 0 Then
                    Exit For
                End If
            Next
            If s >= 0 Then _hint(o) = s
            Return {s, e}
        End Function

        ''' <summary>The owners (key k) of characters in [s, e), or of the character at s when empty.</summary>
        Friend Function Items(k As String, s As Integer, e As Integer) As List(Of Object)
            Dim l As New List(Of Object), o As Object = Nothing
            For i = Math.Min(s, Len - 1) To Math.Max(Math.Min(s, Len - 1), e - 1)
                If F(i).V(k) Is o Then Continue For
                o = F(i).V(k)
                If o IsNot Nothing AndAlso Not l.Contains(o) Then l.Add(o)
            Next
            Return l
        End Function

        ''' <summary>The paragraphs {start, end} that [s, e) touches.</summary>
        Friend Function Paras(s As Integer, e As Integer) As List(Of Integer())
            Dim l As New List(Of Integer()), p = Math.Min(s, Len - 1)
            While p > 0 AndAlso Not IsEnd(T(p - 1))
                p -= 1
            End While
            Do
                Dim q = p
                While Not IsEnd(T(q))
                    q += 1
                End While
                l.Add({p, q + 1})
                p = q + 1
            Loop While p < e AndAlso p < Len
            Return l
        End Function

        ''' <summary>Position p moved by count units.</summary>
        Friend Function [Step](p As Integer, unit As WdUnits, count As Integer) As Integer
            Select Case unit
                Case WdUnits.wdCharacter : Return Math.Max(0, Math.Min(Len, p + count))
                Case WdUnits.wdStory : Return If(count > 0, Len, If(count < 0, 0, p))
                Case WdUnits.wdParagraph
                    For n = 1 To Math.Abs(count)
                        If count > 0 Then
                            While p < Len AndAlso Not IsEnd(T(p))
                                p += 1
                            End While
                            p = Math.Min(p + 1, Len)
                        ElseIf p > 0 Then
                            p -= 1
                            While p > 0 AndAlso Not IsEnd(T(p - 1))
                                p -= 1
                            End While
                        End If
                    Next
                    Return p
            End Select
            ' Units other than character, paragraph and story, wdLine among them, reach this
            ' throw; Word also moves by lines, words, sentences and cells.
            Throw New COMException("This unit is not kept by the stand-in: " & unit.ToString())
        End Function

        ''' <summary>
        ''' Replaces [s, e) with text (formats fm, or those around s). Cell and row marks of tables not
        ''' wholly inside stay, and the story's last paragraph mark is never removed. New characters
        ''' take the table of the character after them, and a field only when inside it. Live ranges
        ''' move with the text; raw removes marks too and moves ranges that sit at s. Returns where
        ''' the text went.
        ''' </summary>
        Friend Function Edit(s As Integer, e As Integer, text As String, Optional fm As List(Of Fmt) = Nothing, Optional raw As Boolean = False) As Integer
            e = Math.Min(e, Len - 1)
            s = Math.Min(s, e)
            Dim nx = F(e), pv = If(s > 0, F(s - 1), Fmt.Plain)
            If fm Is Nothing Then
                text = text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Replace(CStr(CellMark), "").Replace(CStr(RowMark), "").Replace(CStr(PicChar), "")
                Dim m = e
                While Not IsEnd(T(m))
                    m += 1
                End While
                Dim cf = If(s > 0 AndAlso Not IsEnd(T(s - 1)), pv, nx).With("Pic", Nothing), pf = F(m)
                For Each k In Keys
                    cf = cf.With(k, Nothing)
                    pf = pf.With(k, Nothing)
                Next
                fm = text.Select(Function(c) If(c = Cr, pf, cf)).ToList()
            End If
            Dim cache As New Dictionary(Of Fmt, Fmt)
            For i = 0 To fm.Count - 1
                Dim g As Fmt = Nothing
                If Not cache.TryGetValue(fm(i), g) Then
                    g = fm(i)
                    For Each k In Keys
                        If g.V(k) Is Nothing Then g = g.With(k, If(k = "Tbl" OrElse pv.V(k) Is nx.V(k), nx.V(k), Nothing))
                    Next
                    cache(fm(i)) = g
                End If
                fm(i) = g
            Next
            Dim sb As New StringBuilder(text), whole As New Dictionary(Of Object, Boolean)
            For i = s To e - 1
                Dim c = T(i), tb = F(i).V("Tbl")
                If raw OrElse (c <> CellMark AndAlso c <> RowMark) Then Continue For
                If Not whole.ContainsKey(tb) Then
                    Dim sp = Span(tb, "Tbl")
                    whole(tb) = sp(0) >= s AndAlso sp(1) <= e
                End If
                If Not whole(tb) Then
                    sb.Append(c)
                    fm.Add(F(i))
                End If
            Next
            T.Remove(s, e - s).Insert(s, sb.ToString())
            F.RemoveRange(s, e - s)
            F.InsertRange(s, fm)
            Dim r As Range = Nothing
            Live.RemoveAll(Function(w) Not w.TryGetTarget(r) OrElse r.St IsNot Me)
            For Each w In Live
                If w.TryGetTarget(r) Then r.Shift(s, e, sb.Length, raw)
            Next
            Ver += 1
            Doc?.Touch()
            Return s
        End Function

        ''' <summary>The one value of key k over the characters idx (default d), or mixed.</summary>
        Friend Function Val(idx As IEnumerable(Of Integer), k As String, d As Object, mixed As Object) As Object
            Dim v As Object = Nothing, first = True
            For Each i In idx
                Dim x = If(F(i).V(k), d)
                If first Then
                    v = x
                    first = False
                ElseIf Convert.ToString(x, CultureInfo.InvariantCulture) <> Convert.ToString(v, CultureInfo.InvariantCulture) Then
                    Return mixed
                End If
            Next
            Return If(v, d)
        End Function

        Friend Sub SetVal(idx As IEnumerable(Of Integer), k As String, v As Object)
            Dim cache As New Dictionary(Of Fmt, Fmt)
            For Each i In idx.ToList()
                Dim g As Fmt = Nothing
                If Not cache.TryGetValue(F(i), g) Then
                    g = F(i).With(k, v)
                    cache(F(i)) = g
                End If
                F(i) = g
            Next
            Doc?.Touch()
        End Sub

        ''' <summary>
        ''' The characters of [s, e) with their formats, for putting into dest: tables, fields and
        ''' tables of contents wholly inside are copied; of the others only the text comes, marks of
        ''' tables cut through becoming paragraph marks.
        ''' </summary>
        Friend Function Piece(s As Integer, e As Integer, dest As Story, ByRef text As String) As List(Of Fmt)
            Dim sb As New StringBuilder, l As New List(Of Fmt), map As New Dictionary(Of Object, Object)
            For i = s To e - 1
                Dim c = T(i), fo = F(i)
                For Each k In Keys
                    Dim o = fo.V(k), cp As Object = Nothing
                    If o Is Nothing Then Continue For
                    If Not map.TryGetValue(o, cp) Then
                        Dim sp = Span(o, k)
                        cp = If(sp(0) >= s AndAlso sp(1) <= e, DirectCast(o, IAnchor).Copy(dest), Nothing)
                        map(o) = cp
                    End If
                    fo = fo.With(k, cp)
                    If cp Is Nothing AndAlso k = "Tbl" AndAlso (c = CellMark OrElse c = RowMark) Then c = Cr
                Next
                sb.Append(c)
                l.Add(fo)
            Next
            text = sb.ToString()
            Return l
        End Function

        Friend Function ToXml(name As String, ids As Dictionary(Of Object, Integer)) As XElement
            Dim x As New XElement(name), i = 0
            While i < Len
                Dim c = T(i), fo = F(i), j = i + 1, el As XElement
                Select Case c
                    Case Cr : el = New XElement("p")
                    Case CellMark : el = New XElement("cell")
                    Case RowMark : el = New XElement("row")
                    Case PicChar
                        Dim p = DirectCast(fo.V("Pic"), Picture)
                        el = New XElement("pic", New XAttribute("name", p.Name), New XAttribute("data", Convert.ToBase64String(p.Data)))
                    Case Else
                        If Char.IsControl(c) AndAlso c <> vbTab Then
                            el = New XElement("ch", New XAttribute("code", AscW(c)))
                        Else
                            While j < Len AndAlso F(j) Is fo AndAlso (T(j) = vbTab OrElse Not (Char.IsControl(T(j)) OrElse T(j) = RowMark))
                                j += 1
                            End While
                            el = New XElement("r", T.ToString(i, j - i))
                        End If
                End Select
                For Each kv In fo.Where(Function(a) a.Key <> "Pic")
                    If TypeOf kv.Value Is IAnchor Then
                        If Not ids.ContainsKey(kv.Value) Then ids(kv.Value) = ids.Count + 1
                        el.SetAttributeValue(kv.Key, ids(kv.Value))
                    Else
                        el.SetAttributeValue(kv.Key, Convert.ToString(kv.Value, CultureInfo.InvariantCulture))
                    End If
                Next
                x.Add(el)
                i = j
            End While
            Return x
        End Function

        ''' <summary>Reads what ToXml wrote; defs are the saved tables, fields and tables of contents.</summary>
        Friend Sub FromXml(x As XElement, defs As Dictionary(Of String, XElement), made As Dictionary(Of String, Object))
            T.Clear()
            F.Clear()
            Dim cache As New Dictionary(Of String, Fmt)
            For Each el In x.Elements()
                Dim atts = el.Attributes().Where(Function(a) a.Name <> "name" AndAlso a.Name <> "data" AndAlso a.Name <> "code").ToList()
                Dim key = String.Join(" ", atts), fo As Fmt = Nothing
                If Not cache.TryGetValue(key, fo) Then
                    fo = New Fmt
                    For Each a In atts
                        Dim k = a.Name.LocalName
                        If Keys.Contains(k) Then
                            If Not made.ContainsKey(a.Value) Then made(a.Value) = Anchor(defs(a.Value))
                            fo(k) = made(a.Value)
                        Else
                            fo(k) = If(k = "Name" OrElse k = "Style" OrElse k = "Tabs", a.Value, CObj(Double.Parse(a.Value, CultureInfo.InvariantCulture)))
                        End If
                    Next
                    cache(key) = fo
                End If
                Dim s As String = el.Value
                Select Case el.Name.LocalName
                    Case "p" : s = vbCr
                    Case "cell" : s = CellMark
                    Case "row" : s = RowMark
                    Case "ch" : s = ChrW(CInt(el.Attribute("code")))
                    Case "pic"
                        s = PicChar
                        fo = fo.With("Pic", Picture.Make(el.Attribute("name").Value, Convert.FromBase64String(el.Attribute("data").Value)))
                End Select
                T.Append(s)
                F.AddRange(Enumerable.Repeat(fo, s.Length))
            Next
            If Len = 0 OrElse T(Len - 1) <> Cr Then
                T.Append(vbCr)
                F.Add(Fmt.Plain)
            End If
        End Sub

        Private Function Anchor(x As XElement) As Object
            Select Case x.Name.LocalName
                Case "table"
                    Dim tb As New Table(Me) With {.AllowAutoFit = CBool(x.Attribute("AllowAutoFit"))}
                    tb.W.AddRange(x.Attribute("W").Value.Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(w) Single.Parse(w, CultureInfo.InvariantCulture)))
                    Return tb
                Case "field" : Return New Field(Me, x.Attribute("code").Value)
            End Select
            Dim toc As New TableOfContents(Me, CInt(x.Attribute("upper")), CInt(x.Attribute("lower")))
            Kept.Load(x, toc)
            Return toc
        End Function
    End Class

    Public Class Document
        Friend ReadOnly App As Application
        Friend ReadOnly Body As Story
        Friend ReadOnly Win As Window
        Friend ReadOnly HF As New Dictionary(Of String, HeaderFooter)
        Friend Ver As Integer
        Private _full As String

        Friend Sub New(app As Application, fullName As String)
            Me.App = app
            _full = fullName
            Body = New Story(Me)
            Win = New Window(Me)
            Sections = New Sections(Me)
            Variables = New Variables
            Bookmarks = New Bookmarks(Me)
        End Sub

        Friend Sub Touch()
            Ver += 1
        End Sub

        Public Property TrackRevisions As Boolean
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property Sections As Sections
        Public ReadOnly Property Variables As Variables
        Public ReadOnly Property Bookmarks As Bookmarks

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(_full)
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return _full
            End Get
        End Property

        ''' <summary>The folder, "" until the document is saved.</summary>
        Public ReadOnly Property Path As String
            Get
                Return If(IO.Path.IsPathRooted(_full), IO.Path.GetDirectoryName(_full), "")
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return Win
            End Get
        End Property

        Public ReadOnly Property Content As Range
            Get
                Return Body.R(0, Body.Len)
            End Get
        End Property

        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            Return Body.R(If(Start, 0), If([End], Body.Len))
        End Function

        Public ReadOnly Property Tables As Tables
            Get
                Return Content.Tables
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return Content.Fields
            End Get
        End Property

        Public ReadOnly Property TablesOfContents As TablesOfContents
            Get
                Return New TablesOfContents(Body)
            End Get
        End Property

        Public Sub Activate()
            App.Active = Me
            App.ScreenRefresh()
        End Sub

        ''' <summary>Word's upgrade of an older file format; this stand-in's file has one format only.</summary>
        Public Sub Convert()
        End Sub

        ''' <summary>Saves to the document's file; a document never saved asks for a name first.</summary>
        Public Sub Save()
            If Path = "" Then
                Activate()
                With App.FileDialog(Microsoft.Office.Core.MsoFileDialogType.msoFileDialogSaveAs)
                    .InitialFileName = Name
                    If .Show() <> 0 Then .Execute()
                End With
            Else
                Write()
            End If
        End Sub

        ''' <summary>Saves under a new name, as this stand-in's XML.</summary>
        Public Sub SaveAs2(Optional FileName As Object = Nothing)
            Dim f = CStr(If(FileName, Name))
            If IO.Path.GetExtension(f) = "" Then f &= ".docx"
            _full = IO.Path.GetFullPath(f)
            Write()
        End Sub

        Private Sub Write()
            ToXml().Save(_full)
            App.ScreenRefresh()
        End Sub

        ''' <summary>Closes the document without saving it.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' The document leaves the list at once, with none of the prompt about unsaved changes
            ' that Word gives when SaveChanges is omitted, and the last document still in the list
            ' becomes active.
            App.Documents.L.Remove(Me)
            If App.Active Is Me Then
                App.Active = App.Documents.L.LastOrDefault()
                App.ScreenRefresh()
            End If
        End Sub

        Private Function ToXml() As XDocument
            Dim ids As New Dictionary(Of Object, Integer)
            Dim x As New XElement("wordDocument", New XAttribute("trackRevisions", TrackRevisions), Kept.Save("pageSetup", PageSetup), Kept.Save("borders", Sections(1).Borders), Body.ToXml("body", ids))
            x.Element("borders").Add(Sections(1).Borders.D.Select(Function(b) Kept.Save("border", b.Value, New XAttribute("side", CInt(b.Key)))))
            For Each h In HF
                x.Add(New XElement("hf", New XAttribute("key", h.Key), h.Value.St.ToXml("story", ids), h.Value.Shapes.L.Select(Function(s) s.ToXml())))
            Next
            x.Add(Variables.L.Select(Function(v) New XElement("var", New XAttribute("name", v.Name), New XAttribute("value", v.Value))))
            x.Add(Bookmarks.L.Select(Function(b) New XElement("bookmark", New XAttribute("name", b.Name), New XAttribute("start", b.R.Start), New XAttribute("end", b.R.End))))
            x.Add(ids.Select(Function(a) DirectCast(a.Key, IAnchor).ToXml(a.Value)))
            Return New XDocument(x)
        End Function

        ''' <summary>Reads a file this stand-in saved, or a plain text file as paragraphs.</summary>
        Friend Sub Load(file As String)
            Dim bytes = IO.File.ReadAllBytes(file), x As XElement = Nothing
            Try
                x = XDocument.Load(file, LoadOptions.PreserveWhitespace).Root
            Catch ex As Xml.XmlException
            End Try
            If x Is Nothing OrElse x.Name <> "wordDocument" Then
                If bytes.Take(4096).Contains(CByte(0)) Then Throw New COMException("Word found unreadable content in " & IO.Path.GetFileName(file) & " (a format this stand-in does not read).")
                Body.Edit(0, Body.Len, IO.File.ReadAllText(file).TrimEnd(vbCr, vbLf))
                Return
            End If
            TrackRevisions = CBool(x.Attribute("trackRevisions"))
            Kept.Load(x.Element("pageSetup"), PageSetup)
            Kept.Load(x.Element("borders"), Sections(1).Borders)
            For Each b In x.Element("borders").Elements("border")
                Kept.Load(b, Sections(1).Borders(CType(CInt(b.Attribute("side")), WdBorderType)))
            Next
            Dim defs = x.Elements().Where(Function(e) e.Attribute("id") IsNot Nothing).ToDictionary(Function(e) e.Attribute("id").Value)
            Dim made As New Dictionary(Of String, Object)
            Body.FromXml(x.Element("body"), defs, made)
            For Each h In x.Elements("hf")
                Dim n As New HeaderFooter(Me)
                n.St.FromXml(h.Element("story"), defs, made)
                n.Shapes.L.AddRange(h.Elements("shape").Select(Function(s) Shape.FromXml(s, n.Shapes)))
                HF(h.Attribute("key").Value) = n
            Next
            Variables.L.AddRange(x.Elements("var").Select(Function(v) New Variable(v.Attribute("name").Value, v.Attribute("value").Value)))
            For Each b In x.Elements("bookmark")
                Bookmarks.Add(b.Attribute("name").Value, Body.R(CInt(b.Attribute("start")), CInt(b.Attribute("end"))))
            Next
        End Sub
    End Class

    ''' <summary>Saves and reads the settable plain properties of the stand-in's setting classes.</summary>
    Friend Module Kept
        Friend Function Save(name As String, o As Object, ParamArray extra As Object()) As XElement
            Dim x As New XElement(name, extra)
            For Each p In o.GetType().GetProperties().Where(Function(q) q.GetIndexParameters().Length = 0)
                Dim v = p.GetValue(o, Nothing)
                If TypeOf v Is IKept Then
                    x.Add(Save(p.Name, v))
                ElseIf p.CanWrite AndAlso v IsNot Nothing AndAlso (v.GetType().IsPrimitive OrElse v.GetType().IsEnum OrElse TypeOf v Is String) Then
                    x.SetAttributeValue(p.Name, Convert.ToString(v, CultureInfo.InvariantCulture))
                End If
            Next
            Return x
        End Function

        Friend Sub Load(x As XElement, o As Object)
            If x Is Nothing Then Return
            For Each p In o.GetType().GetProperties().Where(Function(q) q.GetIndexParameters().Length = 0)
                Dim t = p.PropertyType, a = x.Attribute(p.Name)
                If GetType(IKept).IsAssignableFrom(t) Then
                    Load(x.Element(p.Name), p.GetValue(o, Nothing))
                ElseIf p.CanWrite AndAlso a IsNot Nothing Then
                    p.SetValue(o, If(t.IsEnum, [Enum].Parse(t, a.Value), Convert.ChangeType(a.Value, t, CultureInfo.InvariantCulture)), Nothing)
                End If
            Next
        End Sub
    End Module

End Namespace
