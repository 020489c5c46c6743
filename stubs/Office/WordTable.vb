' Stand-in for Word's tables and tables of contents (Microsoft.Office.Interop.Word.Table,
' TableOfContents): a table owns its characters in the story, each cell ending with an end-of-cell
' mark and each row with an end-of-row mark; rows, columns and cells are read from those marks.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' Tables, rows, columns and cells are worked out from the end-of-cell and end-of-row marks
    ''' among the characters a Table owns through the Story's "Tbl" format. Grid caches that layout
    ''' until the Story's version changes. A table of contents rebuilds its own characters from the
    ''' Heading paragraphs whenever it is updated.
    ''' </summary>
    Public Class Tables
        Implements IEnumerable(Of Table)
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub

        Private Function All() As List(Of Table)
            Return _r.St.Items("Tbl", _r.Start, _r.End).Cast(Of Table).ToList()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return All().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Table
            Get
                Dim l = All()
                If Index < 1 OrElse Index > l.Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return l(Index - 1)
            End Get
        End Property

        ''' <summary>A table of empty cells in place of Range, starting a paragraph of its own.</summary>
        Public Function Add(Range As Range, NumRows As Integer, NumColumns As Integer) As Table
            Dim st = Range.St, s = st.Edit(Range.Start, Range.End, "")
            If s > 0 AndAlso Not Story.IsEnd(st.T(s - 1)) Then s = st.Edit(s, s, vbCr) + 1
            Dim t As New Table(st), txt = String.Concat(Enumerable.Repeat(New String(Story.CellMark, NumColumns) & Story.RowMark, NumRows))
            Dim f = st.F(s).With("Pic", Nothing).With("Fld", Nothing).With("Toc", Nothing).With("Tbl", t)
            st.Edit(s, s, txt, Enumerable.Repeat(f, txt.Length).ToList())
            Range.SetRange(s, s)
            Return t
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Table) Implements IEnumerable(Of Table).GetEnumerator
            Return All().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Table
        Implements IAnchor
        Friend ReadOnly St As Story
        ''' <summary>Column widths in points set so far; the others share the text width.</summary>
        Friend ReadOnly W As New List(Of Single)
        Private _ver As Integer = -1, _grid As List(Of List(Of Integer()))

        Friend Sub New(st As Story)
            Me.St = st
        End Sub

        ''' <summary>
        ''' This is only stored and copied; nothing here resizes columns to fit their contents, as
        ''' Word does when it is True.
        ''' </summary>
        Public Property AllowAutoFit As Boolean = True

        ''' <summary>Rows, each the {start, end} of its cells followed by that of its row mark.</summary>
        Friend Function Grid() As List(Of List(Of Integer()))
            If _ver = St.Ver Then Return _grid
            _grid = New List(Of List(Of Integer()))
            Dim sp = St.Span(Me, "Tbl"), p = sp(0), row As New List(Of Integer())
            For i = sp(0) To sp(1) - 1
                Dim c = St.T(i)
                If c <> Story.CellMark AndAlso c <> Story.RowMark Then Continue For
                row.Add({p, i + 1})
                p = i + 1
                If c = Story.RowMark Then
                    _grid.Add(row)
                    row = New List(Of Integer())
                End If
            Next
            _ver = St.Ver
            Return _grid
        End Function

        Friend Function Width(i As Integer) As Single
            If i < W.Count Then Return W(i)
            Dim ps = If(St.Doc Is Nothing, New PageSetup, St.Doc.PageSetup)
            Return (PageSetup.PageWidth - ps.LeftMargin - ps.RightMargin) / Math.Max(1, Grid()(0).Count - 1)
        End Function

        Public ReadOnly Property Range As Range
            Get
                Dim sp = St.Span(Me, "Tbl")
                Return St.R(sp(0), sp(1))
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Me, 1, Grid().Count)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(Me)
            End Get
        End Property

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            Return New Cell(Me, Row, Column)
        End Function

        Private Function Copy(st As Story) As IAnchor Implements IAnchor.Copy
            Dim t As New Table(st) With {.AllowAutoFit = AllowAutoFit}
            t.W.AddRange(W)
            Return t
        End Function

        Private Function ToXml(id As Integer) As XElement Implements IAnchor.ToXml
            Return New XElement("table", New XAttribute("id", id), New XAttribute("AllowAutoFit", AllowAutoFit), New XAttribute("W", String.Join(";", W.Select(Function(x) x.ToString(CultureInfo.InvariantCulture)))))
        End Function
    End Class

    Public Class Rows
        Private ReadOnly _t As Table, _a As Integer, _b As Integer

        Friend Sub New(t As Table, a As Integer, b As Integer)
            _t = t
            _a = a
            _b = b
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _b - _a + 1
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Row
            Get
                If Index < 1 OrElse Index > Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return New Row(_t, _a + Index - 1)
            End Get
        End Property

        ''' <summary>A row like the last one, at the end.</summary>
        Public Function Add() As Row
            ' Always appends after the last row, whereas Word's Rows.Add can also take a row to
            ' insert the new one before.
            Dim g = _t.Grid(), st = _t.St, k = g.Count
            Dim model = g(k - 1), at = g.Last().Last()(1)
            st.Edit(at, at, New String(Story.CellMark, model.Count - 1) & Story.RowMark, model.Select(Function(c) st.F(c(1) - 1)).ToList(), True)
            Return New Row(_t, k + 1)
        End Function
    End Class

    Public Class Row
        Private ReadOnly _t As Table

        Friend Sub New(t As Table, index As Integer)
            _t = t
            Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer

        Private ReadOnly Property Spans As List(Of Integer())
            Get
                Return _t.Grid()(Index - 1)
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return _t.St.R(Spans(0)(0), Spans.Last()(1))
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(Enumerable.Range(1, Spans.Count - 1).Select(Function(c) New Cell(_t, Index, c)).ToList())
            End Get
        End Property
    End Class

    Public Class Columns
        Private ReadOnly _t As Table

        Friend Sub New(t As Table)
            _t = t
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _t.Grid()(0).Count - 1
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Column
            Get
                If Index < 1 OrElse Index > Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return New Column(_t, Index)
            End Get
        End Property
    End Class

    Public Class Column
        Private ReadOnly _t As Table, _i As Integer

        Friend Sub New(t As Table, i As Integer)
            _t = t
            _i = i
        End Sub

        Public Property Width As Single
            Get
                Return _t.Width(_i - 1)
            End Get
            Set(value As Single)
                While _t.W.Count < _i
                    _t.W.Add(_t.Width(_t.W.Count))
                End While
                _t.W(_i - 1) = value
            End Set
        End Property

        ''' <summary>Sets the width; with wdAdjustNone the other columns keep theirs.</summary>
        Public Sub SetWidth(ColumnWidth As Single, RulerStyle As WdRulerStyle)
            ' RulerStyle is ignored, so every ruler style acts like wdAdjustNone. In Word, the
            ' other ruler styles also change the widths of the columns to the right.
            Width = ColumnWidth
        End Sub
    End Class

    Public Class Cells
        Private ReadOnly _l As List(Of Cell)

        Friend Sub New(l As List(Of Cell))
            _l = l
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Cell
            Get
                If Index < 1 OrElse Index > _l.Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return _l(Index - 1)
            End Get
        End Property
    End Class

    Public Class Cell
        Private ReadOnly _t As Table, _r As Integer, _c As Integer

        Friend Sub New(t As Table, r As Integer, c As Integer)
            _t = t
            _r = r
            _c = c
        End Sub

        ''' <summary>The cell's text and its end-of-cell mark.</summary>
        Public ReadOnly Property Range As Range
            Get
                Dim g = _t.Grid()
                If _r < 1 OrElse _r > g.Count OrElse _c < 1 OrElse _c >= g(_r - 1).Count Then Throw New COMException("The requested member of the collection does not exist.")
                Dim sp = g(_r - 1)(_c - 1)
                Return _t.St.R(sp(0), sp(1))
            End Get
        End Property

        Public Sub [Select]()
            Dim r = Range
            r.St.Doc.Win.Selection.Place(r.St, r.Start, r.End)
        End Sub
    End Class

    Public Class TablesOfContents
        Implements IEnumerable(Of TableOfContents)
        Private ReadOnly _st As Story

        Friend Sub New(st As Story)
            _st = st
        End Sub

        ''' <summary>A table of contents of the Heading paragraphs in place of Range.</summary>
        Public Function Add(Range As Range, Optional UseHeadingStyles As Object = Nothing, Optional UpperHeadingLevel As Object = Nothing, Optional LowerHeadingLevel As Object = Nothing) As TableOfContents
            ' UseHeadingStyles is ignored, so Heading styles are used even when False is passed,
            ' whereas Word honours that argument.
            Dim t As New TableOfContents(Range.St, CInt(If(UpperHeadingLevel, 1)), CInt(If(LowerHeadingLevel, 9)))
            Range.St.Edit(Range.Start, Range.End, vbCr, New List(Of Fmt) From {Fmt.Plain.With("Toc", t)})
            t.Update()
            Return t
        End Function

        Public Function GetEnumerator() As IEnumerator(Of TableOfContents) Implements IEnumerable(Of TableOfContents).GetEnumerator
            Return _st.Items("Toc", 0, _st.Len).Cast(Of TableOfContents).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>One line (text, tab, page) for each Heading paragraph of the chosen levels.</summary>
    Public Class TableOfContents
        Implements IAnchor
        Private ReadOnly _st As Story, _upper As Integer, _lower As Integer

        Friend Sub New(st As Story, upper As Integer, lower As Integer)
            _st = st
            _upper = upper
            _lower = lower
        End Sub

        ''' <summary>
        ''' This is stored and copied, but Update never applies it, so each entry has a plain tab
        ''' with no leader. Word draws the chosen leader before the page number.
        ''' </summary>
        Public Property TabLeader As WdTabLeader = WdTabLeader.wdTabLeaderDots

        Public Sub Update()
            Dim sp = _st.Span(Me, "Toc"), sb As New StringBuilder, fm As New List(Of Fmt), b = Fmt.Plain.With("Toc", Me), lv As Integer
            If sp(0) < 0 Then Return
            For Each p In _st.Paras(0, _st.Len)
                Dim m = _st.F(p(1) - 1), sty = CStr(m.V("Style"))
                If m.V("Toc") IsNot Nothing OrElse sty Is Nothing OrElse Not sty.StartsWith("Heading ") OrElse Not Integer.TryParse(sty.Substring(8), lv) OrElse lv < _upper OrElse lv > _lower Then Continue For
                Dim line = _st.T.ToString(p(0), p(1) - p(0) - 1).Replace(CStr(Story.PicChar), "") & vbTab & _st.Page(p(0))
                sb.Append(line & vbCr)
                fm.AddRange(Enumerable.Repeat(b, line.Length))
                fm.Add(b.With("Style", "TOC " & lv))
            Next
            If sb.Length = 0 Then
                sb.Append("No table of contents entries found." & vbCr)
                fm.AddRange(Enumerable.Repeat(b, sb.Length))
            End If
            _st.Edit(sp(0), sp(1), sb.ToString(), fm)
        End Sub

        Private Function Copy(st As Story) As IAnchor Implements IAnchor.Copy
            Return New TableOfContents(st, _upper, _lower) With {.TabLeader = TabLeader}
        End Function

        Private Function ToXml(id As Integer) As XElement Implements IAnchor.ToXml
            Return Kept.Save("toc", Me, New XAttribute("id", id), New XAttribute("upper", _upper), New XAttribute("lower", _lower))
        End Function
    End Class

End Namespace
