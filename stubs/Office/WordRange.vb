' Stand-in for Word's ranges (Microsoft.Office.Interop.Word.Range and Selection): a start and end
' position in a story that move with edits made elsewhere, with text, formatting, find,
' paragraphs, inline pictures, fields and the clipboard.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' Ranges keep a start and end offset into a Story and register themselves weakly in its Live
    ''' list, so that edits made elsewhere move them through Shift. Text, formatting, find, tables,
    ''' pictures, fields and the clipboard all read and write the Story through these offsets.
    ''' </summary>
    Public Class Range
        Friend St As Story
        Private _s, _e As Integer, _find As Find
        ''' <summary>What Word last copied, with its formats, and the text it put on the clipboard.</summary>
        Private Shared _clip As Story, _clipText As String

        Friend Sub New(st As Story, s As Integer, e As Integer)
            Place(st, s, e)
        End Sub

        Friend Sub Place(st As Story, s As Integer, e As Integer)
            If st IsNot Me.St Then
                Dim r As Range = Nothing, known = Me.St IsNot Nothing AndAlso st.Live.Any(Function(w) w.TryGetTarget(r) AndAlso r Is Me)
                Me.St = st
                If Not known Then st.Live.Add(New WeakReference(Of Range)(Me))
            End If
            SetRange(s, e)
        End Sub

        ''' <summary>Follows the replacement of [s, e) by n characters.</summary>
        Friend Sub Shift(s As Integer, e As Integer, n As Integer, push As Boolean)
            _s = Mv(_s, s, e, n, push)
            _e = Mv(_e, s, e, n, push)
        End Sub

        Private Shared Function Mv(p As Integer, s As Integer, e As Integer, n As Integer, push As Boolean) As Integer
            If p < s OrElse (p = s AndAlso Not push) Then Return p
            Return If(p >= e, p + n - e + s, s)
        End Function

        Public Property Start As Integer
            Get
                Return _s
            End Get
            Set(value As Integer)
                SetRange(value, Math.Max(value, _e))
            End Set
        End Property

        Public Property [End] As Integer
            Get
                Return _e
            End Get
            Set(value As Integer)
                SetRange(Math.Min(_s, value), value)
            End Set
        End Property

        Public Sub SetRange(Start As Integer, [End] As Integer)
            _s = Math.Max(0, Math.Min(Start, St.Len))
            _e = Math.Max(_s, Math.Min([End], St.Len))
        End Sub

        Public Property Text As String
            Get
                Return St.Shown(_s, _e)
            End Get
            Set(value As String)
                Put(If(value, ""), Nothing)
            End Set
        End Property

        ''' <summary>The range itself; setting it puts in a copy of another range with its formats,
        ''' tables, fields and pictures.</summary>
        Public Property FormattedText As Range
            Get
                Return St.R(_s, _e)
            End Get
            Set(value As Range)
                Dim t As String = Nothing
                Dim fm = value.St.Piece(value.Start, value.End, St, t)
                Put(t, fm)
            End Set
        End Property

        ''' <summary>Replaces the range's text; the range then spans what came in.</summary>
        Private Sub Put(t As String, fm As List(Of Fmt))
            Dim n = St.Len, e = Math.Min(_e, n - 1), s = Math.Min(_s, e)
            Dim p = St.Edit(_s, _e, t, fm)
            SetRange(Math.Min(_s, p), Math.Max(_e, p + St.Len - n + e - s))
        End Sub

        Public Sub Collapse(Optional Direction As WdCollapseDirection = WdCollapseDirection.wdCollapseStart)
            If Direction = WdCollapseDirection.wdCollapseEnd Then _s = _e Else _e = _s
        End Sub

        ''' <summary>
        ''' Always returns Count, even when the start could not move that far. Word returns the
        ''' number of units actually moved, and 0 when the start did not move.
        ''' </summary>
        Public Function MoveStart(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1) As Integer
            _s = St.Step(_s, Unit, Count)
            _e = Math.Max(_s, _e)
            Return Count
        End Function

        ''' <summary>
        ''' As in MoveStart, this returns Count unchanged, where Word returns the number of units
        ''' actually moved.
        ''' </summary>
        Public Function MoveEnd(Optional Unit As WdUnits = WdUnits.wdCharacter, Optional Count As Integer = 1) As Integer
            _e = St.Step(_e, Unit, Count)
            _s = Math.Min(_s, _e)
            Return Count
        End Function

        ''' <summary>Puts t in at p; {where it went, where it ends}.</summary>
        Private Function Ins(p As Integer, t As String) As Integer()
            Dim n = St.Len
            p = St.Edit(p, p, t)
            Return {p, p + St.Len - n}
        End Function

        Public Sub InsertAfter(Text As String)
            Dim a = Ins(_e, Text)
            SetRange(Math.Min(_s, a(0)), a(1))
        End Sub

        Public Sub InsertParagraphBefore()
            Dim a = Ins(_s, vbCr)
            SetRange(a(0), Math.Max(_e, a(1)))
        End Sub

        Public Sub InsertParagraphAfter()
            InsertAfter(vbCr)
        End Sub

        ''' <summary>Deletes the range, or the character after it when it is empty.</summary>
        Public Function Delete() As Integer
            Dim n = St.Len
            St.Edit(_s, If(_e > _s, _e, _s + 1), "")
            _e = _s
            Return If(St.Len < n, 1, 0)
        End Function

        Public ReadOnly Property Characters As Characters
            Get
                Return New Characters(Me)
            End Get
        End Property

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(St, St.Paras(_s, _e))
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(St.R(_s, _e))
            End Get
        End Property

        Friend Function InTable() As Table
            Dim t = TryCast(St.F(Math.Min(_s, St.Len - 1)).V("Tbl"), Table)
            If t Is Nothing Then Throw New COMException("The requested member of the collection does not exist.")
            Return t
        End Function

        ''' <summary>The rows of the table at the start that the range touches.</summary>
        Public ReadOnly Property Rows As Rows
            Get
                Dim t = InTable(), g = t.Grid()
                Dim ix = Enumerable.Range(0, g.Count).Where(Function(i) g(i)(0)(0) < Math.Max(_e, _s + 1) AndAlso g(i).Last()(1) > _s).ToList()
                Return New Rows(t, ix.First() + 1, ix.Last() + 1)
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Dim t = InTable(), g = t.Grid(), l As New List(Of Cell)
                For r = 0 To g.Count - 1
                    For c = 0 To g(r).Count - 2
                        If g(r)(c)(0) < Math.Max(_e, _s + 1) AndAlso g(r)(c)(1) > _s Then l.Add(New Cell(t, r + 1, c + 1))
                    Next
                Next
                Return New Cells(l)
            End Get
        End Property

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(Me)
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Public ReadOnly Property Find As Find
            Get
                If _find Is Nothing Then _find = New Find(Me)
                Return _find
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(Me)
            End Get
        End Property

        ''' <summary>The paragraph style, by name (or a Style).</summary>
        Public Property Style As Object
            Get
                Return New Style(CStr(St.Val(Marks(), "Style", "Normal", "")))
            End Get
            Set(value As Object)
                St.SetVal(Marks(), "Style", If(TypeOf value Is Style, DirectCast(value, Style).NameLocal, CStr(value)))
            End Set
        End Property

        ''' <summary>The characters formatting is read from (the one at the start when empty) or set on.</summary>
        Friend Function Idx(forSet As Boolean) As IEnumerable(Of Integer)
            If _e > _s Then Return Enumerable.Range(_s, _e - _s)
            Return If(forSet, New Integer() {}, {Math.Min(_s, St.Len - 1)})
        End Function

        ''' <summary>The paragraph marks of the paragraphs the range touches.</summary>
        Friend Function Marks() As IEnumerable(Of Integer)
            Return St.Paras(_s, _e).Select(Function(p) p(1) - 1).ToList()
        End Function

        ''' <summary>
        ''' Only wdWithInTable is answered here and any other type throws, whereas Word answers
        ''' every WdInformation value.
        ''' </summary>
        Public Function Information(Type As WdInformation) As Object
            Select Case Type
                Case WdInformation.wdWithInTable : Return St.F(Math.Min(_s, St.Len - 1)).V("Tbl") IsNot Nothing
            End Select
            Throw New COMException("This information is not kept by the stand-in.")
        End Function

        ''' <summary>Puts the text on the clipboard, and keeps the formatted copy for a paste in Word.</summary>
        Public Sub Copy()
            Dim t As String = Nothing
            _clip = New Story(Nothing)
            Dim fm = St.Piece(_s, _e, _clip, t)
            _clip.Edit(0, 0, t, fm)
            _clipText = St.Display(_s, _e, False)
            Try
                Clipboard.SetDataObject(New DataObject(DataFormats.UnicodeText, _clipText), True)
            Catch ex As Exception
                ' No clipboard to reach: the copy is kept for Word alone.
            End Try
        End Sub

        ''' <summary>Replaces the range with the clipboard: a picture file or image as an inline
        ''' picture, Word's own copy with its formats, or else the text. The range then spans it.</summary>
        Public Sub Paste()
            Dim file As String = Nothing, png As Byte() = Nothing, t As String = Nothing
            Try
                If Clipboard.ContainsFileDropList() Then
                    file = Clipboard.GetFileDropList()(0)
                ElseIf Clipboard.ContainsImage() Then
                    Using m As New IO.MemoryStream
                        Clipboard.GetImage().Save(m, Drawing.Imaging.ImageFormat.Png)
                        png = m.ToArray()
                    End Using
                ElseIf Clipboard.ContainsText() Then
                    t = Clipboard.GetText()
                End If
            Catch ex As Exception
                ' No clipboard to reach: Word's own copy is used.
            End Try
            If file IsNot Nothing OrElse png IsNot Nothing Then
                InlineShapes.Put(Me, If(file Is Nothing, Picture.Make("Picture.png", png), Picture.FromFile(file)), True)
            ElseIf _clip IsNot Nothing AndAlso (t Is Nothing OrElse t = _clipText) Then
                FormattedText = _clip.R(0, _clip.Len - 1)
            ElseIf t IsNot Nothing Then
                Text = t
            Else
                Throw New COMException("This method or property is not available because the Clipboard is empty or not valid.")
            End If
        End Sub
    End Class

    Public Class Selection
        Inherits Range

        Friend Sub New(st As Story)
            MyBase.New(st, 0, 0)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return St.R(Start, [End])
            End Get
        End Property

        ''' <summary>To the start of the story, or of the paragraph (lines are not laid out).</summary>
        Public Sub HomeKey(Optional Unit As WdUnits = WdUnits.wdLine)
            Dim p = If(Unit = WdUnits.wdStory, 0, St.Paras(Start, Start)(0)(0))
            SetRange(p, p)
        End Sub
    End Class

    Public Class Characters
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Public ReadOnly Property First As Range
            Get
                Return _r.St.R(_r.Start, _r.Start + 1)
            End Get
        End Property

        Public ReadOnly Property Last As Range
            Get
                Return _r.St.R(Math.Max(_r.Start, _r.End - 1), Math.Max(_r.Start + 1, _r.End))
            End Get
        End Property
    End Class

    Public Class Paragraphs
        Private ReadOnly _l As List(Of Paragraph)

        Friend Sub New(st As Story, l As List(Of Integer()))
            _l = l.Select(Function(p) New Paragraph(st.R(p(0), p(1)))).ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _l.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Paragraph
            Get
                Return _l(Index - 1)
            End Get
        End Property
    End Class

    Public Class Paragraph
        Friend Sub New(r As Range)
            Range = r
        End Sub

        Public ReadOnly Property Range As Range
    End Class

    Public Class Style
        Friend Sub New(name As String)
            NameLocal = name
        End Sub

        Public ReadOnly Property NameLocal As String
    End Class

    ''' <summary>Character formatting of a range: a value, or 9999999 (wdUndefined) when mixed.</summary>
    Public Class Font
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Private Function G(k As String, d As Object) As Object
            Return _r.St.Val(_r.Idx(False), k, d, 9999999)
        End Function

        Private Sub S(k As String, v As Object)
            _r.St.SetVal(_r.Idx(True), k, v)
        End Sub

        Public Property Bold As Integer
            Get
                Return G("Bold", 0)
            End Get
            Set(value As Integer)
                S("Bold", value)
            End Set
        End Property

        Public Property Underline As WdUnderline
            Get
                Return G("Underline", 0)
            End Get
            Set(value As WdUnderline)
                S("Underline", CInt(value))
            End Set
        End Property

        Public Property Hidden As Integer
            Get
                Return G("Hidden", 0)
            End Get
            Set(value As Integer)
                S("Hidden", value)
            End Set
        End Property
    End Class

    Public Class ParagraphFormat
        Friend Sub New(r As Range)
            TabStops = New TabStops(r)
        End Sub

        Public ReadOnly Property TabStops As TabStops
    End Class

    ''' <summary>Tab stops of the paragraphs, kept as "position:alignment:leader;..." on their marks.</summary>
    Public Class TabStops
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Public Sub ClearAll()
            _r.St.SetVal(_r.Marks(), "Tabs", Nothing)
        End Sub

        Public Sub Add(Position As Single, Optional Alignment As WdTabAlignment = WdTabAlignment.wdAlignTabLeft, Optional Leader As WdTabLeader = WdTabLeader.wdTabLeaderSpaces)
            Dim st = _r.St, t = String.Format(CultureInfo.InvariantCulture, "{0}:{1}:{2}", Position, CInt(Alignment), CInt(Leader))
            For Each m In _r.Marks()
                Dim old = CStr(st.F(m).V("Tabs"))
                st.SetVal({m}, "Tabs", If(old = "", t, old & ";" & t))
            Next
        End Sub
    End Class

    Public Class Replacement
        Public Property Text As String = ""
    End Class

    ''' <summary>Find over a range, forward, case-insensitive and without wrapping: a find
    ''' redefines the range to what it found.</summary>
    Public Class Find
        Private ReadOnly _r As Range
        Private _found As Boolean

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Public Property Text As String = ""
        ''' <summary>
        ''' Execute never reads Forward or Wrap, so the search always runs forward and never wraps.
        ''' In Word, setting Forward to False searches backward and Wrap decides whether the search
        ''' wraps.
        ''' </summary>
        Public Property Forward As Boolean = True
        Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
        ''' <summary>
        ''' Execute takes no Replace argument and never uses Replacement.Text, whereas Word's
        ''' Find.Execute can replace each match with it.
        ''' </summary>
        Public ReadOnly Property Replacement As New Replacement

        Public ReadOnly Property Found As Boolean
            Get
                Return _found
            End Get
        End Property

        ''' <summary>Clears format criteria; the stand-in finds text only.</summary>
        Public Sub ClearFormatting()
        End Sub

        ''' <summary>Finds the next match after an empty range, or the first inside a range.</summary>
        Public Function Execute() As Boolean
            Dim what = Code(Text), st = _r.St
            Dim a = _r.Start, b = _r.End
            ' Here an empty range at the very end of the story makes the second test search the
            ' whole story from 0. In Word, with wdFindStop, a forward search from the end of the
            ' document finds nothing.
            If a = b Then b = st.Len
            If a = b Then a = 0
            _found = False
            If what <> "" Then
                Dim i = st.T.ToString(a, b - a).IndexOf(what, StringComparison.OrdinalIgnoreCase)
                If i >= 0 Then
                    _found = True
                    _r.SetRange(a + i, a + i + what.Length)
                End If
            End If
            Return _found
        End Function

        ''' <summary>Word's special characters: ^p paragraph, ^t tab, ^g picture, ^l line break, ^m page break.</summary>
        Private Shared Function Code(t As String) As String
            Return t.Replace("^^", vbNullChar).Replace("^p", vbCr).Replace("^t", vbTab).Replace("^g", Story.PicChar).Replace("^l", vbVerticalTab).Replace("^m", vbFormFeed).Replace(vbNullChar, "^")
        End Function
    End Class

    ''' <summary>A picture as Word keeps it: the file's bytes, so it outlives the file.</summary>
    Friend Class Picture
        Friend Name As String, Data As Byte()

        Friend Shared Function FromFile(f As String) As Picture
            Return Make(IO.Path.GetFileName(f), IO.File.ReadAllBytes(f))
        End Function

        Friend Shared Function Make(name As String, data As Byte()) As Picture
            Dim p As New Picture With {.Name = name, .Data = data}
            Try
                Using m As New IO.MemoryStream(data), i = Drawing.Image.FromStream(m)
                End Using
            Catch ex As ArgumentException
                Throw New COMException("Word cannot read the picture " & name & ".")
            End Try
            Return p
        End Function
    End Class

    Public Class InlineShapes
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As InlineShape
            Get
                Dim st = _r.St, at = Enumerable.Range(_r.Start, _r.End - _r.Start).Where(Function(i) st.T(i) = Story.PicChar).ToList()
                If Index < 1 OrElse Index > at.Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return New InlineShape(st.R(at(Index - 1), at(Index - 1) + 1))
            End Get
        End Property

        ''' <summary>Puts the picture in at the start of this range.</summary>
        Public Function AddPicture(FileName As String) As InlineShape
            Return Put(_r.St.R(_r.Start, _r.Start), Picture.FromFile(FileName), False)
        End Function

        Friend Shared Function Put(r As Range, pic As Picture, replace As Boolean) As InlineShape
            Dim st = r.St, p = st.Edit(r.Start, If(replace, r.End, r.Start), " ")
            st.T(p) = Story.PicChar
            st.F(p) = st.F(p).With("Pic", pic)
            If replace Then r.SetRange(p, p + 1)
            Return New InlineShape(st.R(p, p + 1))
        End Function
    End Class

    Public Class InlineShape
        Friend Sub New(r As Range)
            Range = r
        End Sub

        Public ReadOnly Property Range As Range
    End Class

    Public Class Fields
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        ''' <summary>Puts a field with its result in place of Range; Range then spans the field.</summary>
        Public Function Add(Range As Range, Optional Type As Object = Nothing) As Field
            Dim t = CType(CInt(If(Type, WdFieldType.wdFieldEmpty)), WdFieldType), st = Range.St
            Dim f As New Field(st, If(t = WdFieldType.wdFieldEmpty, "", t.ToString().Substring(7).ToUpperInvariant()))
            Dim v = If(f.Eval(Range.Start), "Error! Not a valid field code.")
            Dim p = st.Edit(Range.Start, Range.End, v)
            st.SetVal(Enumerable.Range(p, v.Length), "Fld", f)
            Range.SetRange(p, p + v.Length)
            Return f
        End Function

        ''' <summary>
        ''' Always returns 0, even when a field's code cannot be worked out and its result is left
        ''' as it was. Word returns the index of the first field that had an error, and 0 only when
        ''' none did.
        ''' </summary>
        Public Function Update() As Integer
            For Each f As Field In _r.St.Items("Fld", _r.Start, _r.End)
                f.Update()
            Next
            Return 0
        End Function
    End Class

    ''' <summary>A field: its code, and its result as the characters it owns.</summary>
    Public Class Field
        Implements IAnchor
        Private ReadOnly _st As Story, _code As String

        Friend Sub New(st As Story, code As String)
            _st = st
            _code = code
        End Sub

        ''' <summary>The result for a field at p, or Nothing for a code the stand-in does not work out.</summary>
        Friend Function Eval(p As Integer) As String
            Dim w = _code.Split({" "c}, 2, StringSplitOptions.RemoveEmptyEntries)
            Select Case If(w.Length = 0, "", w(0).ToUpperInvariant())
                Case "PAGE" : Return CStr(_st.Page(p))
            End Select
            Return Nothing
        End Function

        Friend Sub Update()
            Dim sp = _st.Span(Me, "Fld")
            Dim v = If(sp(0) < 0, Nothing, Eval(sp(0)))
            If v IsNot Nothing Then _st.Edit(sp(0), sp(1), v, Enumerable.Repeat(_st.F(sp(0)), v.Length).ToList())
        End Sub

        Private Function Copy(st As Story) As IAnchor Implements IAnchor.Copy
            Return New Field(st, _code)
        End Function

        Private Function ToXml(id As Integer) As XElement Implements IAnchor.ToXml
            Return New XElement("field", New XAttribute("id", id), New XAttribute("code", _code))
        End Function
    End Class

End Namespace
