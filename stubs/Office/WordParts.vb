' Stand-in for the parts of a Word document around its text (Microsoft.Office.Interop.Word):
' the section with its headers, footers, floating shapes and page borders, page setup, bookmarks,
' document variables and the document window with its view and selection.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Word

    ''' <summary>The document's sections; the stand-in keeps one.</summary>
    Public Class Sections
        Implements IEnumerable(Of Section)
        Private ReadOnly _one As Section

        Friend Sub New(d As Document)
            _one = New Section(d)
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Section
            Get
                If Index <> 1 Then Throw New COMException("The requested member of the collection does not exist.")
                Return _one
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Section) Implements IEnumerable(Of Section).GetEnumerator
            Return DirectCast({_one}, IEnumerable(Of Section)).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Section
        Private ReadOnly _d As Document

        Friend Sub New(d As Document)
            _d = d
        End Sub

        Public ReadOnly Property Borders As New Borders

        Public ReadOnly Property Headers As HeadersFooters
            Get
                Return New HeadersFooters(_d, "H")
            End Get
        End Property

        Public ReadOnly Property Footers As HeadersFooters
            Get
                Return New HeadersFooters(_d, "F")
            End Get
        End Property
    End Class

    ''' <summary>The primary, first-page and even-page headers (or footers).</summary>
    Public Class HeadersFooters
        Implements IEnumerable(Of HeaderFooter)
        Private ReadOnly _d As Document, _k As String

        Friend Sub New(d As Document, k As String)
            _d = d
            _k = k
        End Sub

        Default Public ReadOnly Property Item(Index As WdHeaderFooterIndex) As HeaderFooter
            Get
                Dim k = _k & CInt(Index)
                If Not _d.HF.ContainsKey(k) Then _d.HF(k) = New HeaderFooter(_d)
                Return _d.HF(k)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of HeaderFooter) Implements IEnumerable(Of HeaderFooter).GetEnumerator
            Return {WdHeaderFooterIndex.wdHeaderFooterPrimary, WdHeaderFooterIndex.wdHeaderFooterFirstPage, WdHeaderFooterIndex.wdHeaderFooterEvenPages}.Select(Function(i) Item(i)).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class HeaderFooter
        Friend ReadOnly St As Story

        Friend Sub New(d As Document)
            St = New Story(d)
        End Sub

        Public ReadOnly Property Shapes As New Shapes

        Public ReadOnly Property Range As Range
            Get
                Return St.R(0, St.Len)
            End Get
        End Property
    End Class

    ''' <summary>Floating shapes (text effects), as in headers for watermarks.</summary>
    Public Class Shapes
        Implements IEnumerable(Of Shape)
        Friend ReadOnly L As New List(Of Shape)

        ''' <summary>WordArt text; its size is the text's at that font.</summary>
        Public Function AddTextEffect(PresetTextEffect As MsoPresetTextEffect, Text As String, FontName As String, FontSize As Single, FontBold As MsoTriState, FontItalic As MsoTriState, Left As Single, Top As Single) As Shape
            Dim s As New Shape(Me) With {.Left = Left, .Top = Top}
            With s.TextEffect
                .PresetTextEffect = PresetTextEffect
                .Text = Text
                .FontName = FontName
                .FontSize = FontSize
                .FontBold = FontBold
                .FontItalic = FontItalic
            End With
            Using b As New Bitmap(1, 1), g = Graphics.FromImage(b), f As New Drawing.Font(FontName, FontSize, If(FontBold = MsoTriState.msoTrue, FontStyle.Bold, FontStyle.Regular))
                g.PageUnit = GraphicsUnit.Point
                Dim z = g.MeasureString(Text, f)
                s.Width = z.Width
                s.Height = z.Height
            End Using
            L.Add(s)
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Shape) Implements IEnumerable(Of Shape).GetEnumerator
            Return L.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Shape
        Private ReadOnly _owner As Shapes

        Friend Sub New(owner As Shapes)
            _owner = owner
        End Sub

        Public ReadOnly Property Line As New LineFormat
        Public ReadOnly Property Fill As New FillFormat
        Public ReadOnly Property TextEffect As New TextEffectFormat
        Public ReadOnly Property WrapFormat As New WrapFormat
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Rotation As Single
        Public Property LockAspectRatio As MsoTriState
        Public Property RelativeHorizontalPosition As WdRelativeHorizontalPosition
        Public Property RelativeVerticalPosition As WdRelativeVerticalPosition

        Public Sub Delete()
            _owner.L.Remove(Me)
        End Sub

        Friend Function ToXml() As XElement
            Return Kept.Save("shape", Me)
        End Function

        Friend Shared Function FromXml(x As XElement, owner As Shapes) As Shape
            Dim s As New Shape(owner)
            Kept.Load(x, s)
            Return s
        End Function
    End Class

    Public Class LineFormat
        Implements IKept
        Public Property Visible As MsoTriState = MsoTriState.msoTrue
    End Class

    Public Class FillFormat
        Implements IKept
        Public Property Visible As MsoTriState = MsoTriState.msoTrue
        Public Property Transparency As Single
        Public ReadOnly Property ForeColor As New ColorFormat

        ''' <summary>A plain fill in ForeColor.</summary>
        Public Sub Solid()
            Visible = MsoTriState.msoTrue
        End Sub
    End Class

    Public Class ColorFormat
        Implements IKept
        Public Property RGB As Integer
    End Class

    Public Class TextEffectFormat
        Implements IKept
        Public Property PresetTextEffect As MsoPresetTextEffect
        Public Property Text As String
        Public Property FontName As String
        Public Property FontSize As Single
        Public Property FontBold As MsoTriState
        Public Property FontItalic As MsoTriState
        Public Property NormalizedHeight As MsoTriState
    End Class

    Public Class WrapFormat
        Implements IKept
        Public Property AllowOverlap As Integer
        Public Property Side As WdWrapSideType
        Public Property Type As WdWrapType
    End Class

    ''' <summary>Page borders of a section.</summary>
    Public Class Borders
        Friend ReadOnly D As New Dictionary(Of WdBorderType, Border)

        Default Public ReadOnly Property Item(Index As WdBorderType) As Border
            Get
                If Not D.ContainsKey(Index) Then D(Index) = New Border
                Return D(Index)
            End Get
        End Property

        Public Property DistanceFrom As WdBorderDistanceFrom
        Public Property AlwaysInFront As Boolean = True
        Public Property SurroundHeader As Boolean = True
        Public Property SurroundFooter As Boolean = True
        Public Property JoinBorders As Boolean
        Public Property DistanceFromTop As Integer = 24
        Public Property DistanceFromLeft As Integer = 24
        Public Property DistanceFromBottom As Integer = 24
        Public Property DistanceFromRight As Integer = 24
        Public Property Shadow As Boolean
        Public Property EnableFirstPageInSection As Boolean = True
        Public Property EnableOtherPagesInSection As Boolean = True
    End Class

    Public Class Border
        Public Property LineStyle As WdLineStyle
        Public Property LineWidth As WdLineWidth = WdLineWidth.wdLineWidth050pt
        Public Property Color As WdColor = WdColor.wdColorAutomatic
    End Class

    Public Class PageSetup
        ''' <summary>Letter paper.</summary>
        Friend Const PageWidth As Single = 612
        Public Property LeftMargin As Single = 72
        Public Property RightMargin As Single = 72
    End Class

    Public Class Bookmarks
        Private ReadOnly _d As Document
        Friend ReadOnly L As New List(Of Bookmark)

        Friend Sub New(d As Document)
            _d = d
        End Sub

        ''' <summary>By name, or by 1-based number in name order.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Bookmark
            Get
                Dim o = L.OrderBy(Function(b) b.Name, StringComparer.OrdinalIgnoreCase).ToList()
                Dim r = If(TypeOf Index Is String, o.FirstOrDefault(Function(b) String.Equals(b.Name, Index, StringComparison.OrdinalIgnoreCase)), o.ElementAtOrDefault(CInt(Index) - 1))
                If r Is Nothing Then Throw New COMException("The requested member of the collection does not exist.")
                Return r
            End Get
        End Property

        ''' <summary>Marks Range (the selection when omitted) under Name, replacing a bookmark of that name.</summary>
        Public Function Add(Name As String, Optional Range As Object = Nothing) As Bookmark
            Dim r = If(TryCast(Range, Range), _d.Win.Selection)
            L.RemoveAll(Function(b) String.Equals(b.Name, Name, StringComparison.OrdinalIgnoreCase))
            Dim m As New Bookmark(Name, r.St.R(r.Start, r.End))
            L.Add(m)
            Return m
        End Function
    End Class

    Public Class Bookmark
        Friend ReadOnly R As Range

        Friend Sub New(name As String, r As Range)
            Me.Name = name
            Me.R = r
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property Range As Range
            Get
                Return R.St.R(R.Start, R.End)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Variables can only be enumerated here, with no public Add and no Item by name or number,
    ''' unlike Word, where both exist.
    ''' </summary>
    Public Class Variables
        Implements IEnumerable(Of Variable)
        Friend ReadOnly L As New List(Of Variable)

        Public Function GetEnumerator() As IEnumerator(Of Variable) Implements IEnumerable(Of Variable).GetEnumerator
            Return L.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Variable
        Friend Sub New(name As String, value As String)
            Me.Name = name
            Me.Value = value
        End Sub

        Public ReadOnly Property Name As String
        Public Property Value As String
    End Class

    ''' <summary>A document's window; the application's one window shows the active document.</summary>
    Public Class Window
        Private ReadOnly _d As Document
        Private _state As WdWindowState
        ''' <summary>
        ''' Selection is Friend here, so other code cannot reach it through a window, unlike Word,
        ''' where Window.Selection is public.
        ''' </summary>
        Friend ReadOnly Selection As Selection

        Friend Sub New(d As Document)
            _d = d
            Selection = New Selection(d.Body)
        End Sub

        Public ReadOnly Property View As New View

        Public Property Visible As Boolean
            Get
                Return _d.App.Visible AndAlso _d.App.Active Is _d
            End Get
            Set(value As Boolean)
                If value Then
                    _d.Activate()
                    _d.App.Visible = True
                End If
            End Set
        End Property

        Public Property WindowState As WdWindowState
            Get
                Return _state
            End Get
            Set(value As WdWindowState)
                _state = value
                If _d.App.Active Is _d Then _d.App.WindowState = value
            End Set
        End Property
    End Class

    Public Class View
        Public Property Type As WdViewType = WdViewType.wdPrintView
        Public Property ShowAll As Boolean
        Public Property ShowBookmarks As Boolean
        Public Property ShowFieldCodes As Boolean
        Public Property FieldShading As WdFieldShading = WdFieldShading.wdFieldShadingWhenSelected
        Public Property TableGridlines As Boolean = True
    End Class

End Namespace
