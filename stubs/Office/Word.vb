' Stand-in for the Word object model (Microsoft.Office.Interop.Word): the application with its
' documents, selection, options, languages and file dialogs. A visible application shows the
' active document's text in a plain window. The document model is in WordDoc.vb, WordRange.vb,
' WordTable.vb and WordParts.vb.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Word

    Public Class AddIn
    End Class

    Public Interface _Application
        Sub Quit(Optional SaveChanges As Object = Nothing)
    End Interface

    <ProgId("Word.Application")>
    Public Class Application
        Implements _Application
        Friend Active As Document
        Friend Made As Integer
        Private _visible As Boolean, _state As WdWindowState, _view As Form, _box As TextBox, _shown As Document, _ver As Integer

        Public Sub New()
            Documents = New Documents(Me)
        End Sub

        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Options As New Options
        Public ReadOnly Property AutoCorrect As New AutoCorrect
        Public ReadOnly Property Browser As New Browser
        Public ReadOnly Property TaskPanes As New TaskPanes
        Public Property ScreenUpdating As Boolean = True

        Public ReadOnly Property ActiveDocument As Document
            Get
                If Active Is Nothing Then Throw New COMException("This command is not available because no document is open.")
                Return Active
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveDocument.Win.Selection
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then ScreenRefresh() Else _view?.Hide()
            End Set
        End Property

        Public Property WindowState As WdWindowState
            Get
                Return _state
            End Get
            Set(value As WdWindowState)
                _state = value
                If _view IsNot Nothing Then _view.WindowState = {FormWindowState.Normal, FormWindowState.Maximized, FormWindowState.Minimized}(value)
            End Set
        End Property

        ''' <summary>Shows the active document's text in the application's window while it is visible.</summary>
        Public Sub ScreenRefresh()
            If Not _visible Then Return
            Try
                If _view Is Nothing OrElse _view.IsDisposed Then
                    _view = New Form With {.Width = 640, .Height = 720, .ShowInTaskbar = True}
                    _box = New TextBox With {.Multiline = True, .ReadOnly = True, .BackColor = Drawing.Color.White, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
                    _view.Controls.Add(_box)
                    AddHandler _view.FormClosing, Sub(s, e)
                                                      ' Closing the window by hand only hides it and
                                                      ' leaves every document open, whereas closing Word's
                                                      ' window closes its documents.
                                                      e.Cancel = e.CloseReason = CloseReason.UserClosing
                                                      If e.Cancel Then Visible = False
                                                  End Sub
                    Dim t As New Timer With {.Interval = 500, .Enabled = True}
                    AddHandler t.Tick, Sub()
                                           If ScreenUpdating AndAlso (_shown IsNot Active OrElse (Active IsNot Nothing AndAlso Active.Ver <> _ver)) Then ScreenRefresh()
                                       End Sub
                    AddHandler _view.Disposed, Sub() t.Dispose()
                    WindowState = _state
                End If
                _shown = Active
                _ver = If(Active Is Nothing, 0, Active.Ver)
                _view.Text = If(Active Is Nothing, "", Active.Name & " - ") & "Word"
                _box.Text = If(Active Is Nothing, "", Active.Body.Display(0, Active.Body.Len, True))
                _view.Show()
            Catch ex As Exception
                ' No display to show the window on: the documents work the same without it.
            End Try
        End Sub

        Public Sub Activate()
            ScreenRefresh()
            _view?.Activate()
        End Sub

        ''' <summary>
        ''' SaveChanges is handed to Document.Close, which ignores it, so unsaved changes are
        ''' dropped without a prompt; Word asks, or saves or discards, as that argument says.
        ''' </summary>
        Public Sub Quit(Optional SaveChanges As Object = Nothing) Implements _Application.Quit
            For Each d In Documents.ToList()
                d.Close(SaveChanges)
            Next
            _visible = False
            _view?.Dispose()
            _view = Nothing
        End Sub

        Public Function InchesToPoints(Inches As Single) As Single
            Return Inches * 72
        End Function

        ''' <summary>Word's file dialogs, answered through Office.Core.FileDialog.Chooser. Save As
        ''' acts on the chosen file when executed.</summary>
        Public ReadOnly Property FileDialog(FileDialogType As MsoFileDialogType) As Microsoft.Office.Core.FileDialog
            Get
                Dim run As Action(Of String) = Nothing
                ' Only Save As gets an action on Execute here; in Word, executing the Open dialog
                ' also opens the chosen files.
                If FileDialogType = MsoFileDialogType.msoFileDialogSaveAs Then run = Sub(f) ActiveDocument.SaveAs2(f)
                Return New Microsoft.Office.Core.FileDialog(FileDialogType, run)
            End Get
        End Property

        ''' <summary>Word's System object.</summary>
        Public ReadOnly Property System As New WordSystem

        ''' <summary>The proofing languages: one for each specific culture the machine knows.</summary>
        Public ReadOnly Property Languages As IEnumerable(Of Language)
            Get
                Return CultureInfo.GetCultures(CultureTypes.SpecificCultures).Where(Function(c) c.LCID <> 4096).GroupBy(Function(c) c.LCID).Select(Function(g) New Language(g.First()))
            End Get
        End Property
    End Class

    ''' <summary>Word's System object (Word.System).</summary>
    Public Class WordSystem
        ''' <summary>PrivateProfileString: a value from an INI file, "" when absent.</summary>
        Public ReadOnly Property PrivateProfileString(FileName As String, Section As String, Key As String) As String
            Get
                Dim inside = False
                ' A missing file throws from ReadAllLines here, whereas Word gives an empty string
                ' when the file is absent.
                For Each l In IO.File.ReadAllLines(FileName).Select(Function(x) x.Trim())
                    If l.StartsWith("[") Then
                        inside = String.Equals(l.Trim("["c, "]"c).Trim(), Section, StringComparison.OrdinalIgnoreCase)
                    ElseIf inside AndAlso l.Contains("=") AndAlso String.Equals(l.Substring(0, l.IndexOf("=")).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                        Return l.Substring(l.IndexOf("=") + 1).Trim()
                    End If
                Next
                Return ""
            End Get
        End Property
    End Class

    Public Class Language
        Friend Sub New(c As CultureInfo)
            ID = CType(c.LCID, WdLanguageID)
            NameLocal = c.DisplayName
        End Sub

        Public ReadOnly Property ID As WdLanguageID
        Public ReadOnly Property NameLocal As String
    End Class

    Public Class Documents
        Implements IEnumerable(Of Document)
        Private ReadOnly _app As Application
        Friend ReadOnly L As New List(Of Document)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>A new document, holding a copy of the template's content when one is named.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Document
            _app.Made += 1
            Dim d As New Document(_app, "Document" & _app.Made)
            If CStr(Template) <> "" Then d.Load(CStr(Template))
            Return Opened(d)
        End Function

        ''' <summary>Opens a file (or activates it when already open).</summary>
        Public Function Open(FileName As Object) As Document
            Dim full = IO.Path.GetFullPath(CStr(FileName))
            Dim d = L.FirstOrDefault(Function(x) x.FullName = full)
            If d Is Nothing Then
                d = New Document(_app, full)
                d.Load(full)
            End If
            Return Opened(d)
        End Function

        Private Function Opened(d As Document) As Document
            If Not L.Contains(d) Then L.Add(d)
            d.Activate()
            Return d
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Document) Implements IEnumerable(Of Document).GetEnumerator
            Return L.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Options
        Public Property DefaultBorderLineStyle As WdLineStyle = WdLineStyle.wdLineStyleSingle
        Public Property DefaultBorderLineWidth As WdLineWidth = WdLineWidth.wdLineWidth050pt
        Public Property DefaultBorderColor As WdColor = WdColor.wdColorAutomatic
    End Class

    Public Class AutoCorrect
        Public Property ReplaceText As Boolean = True
    End Class

    Public Class Browser
        Public Property Target As WdBrowseTarget = WdBrowseTarget.wdBrowsePage
    End Class

    Public Class TaskPanes
        Private ReadOnly _d As New Dictionary(Of WdTaskPanes, TaskPane)

        Default Public ReadOnly Property Item(Index As WdTaskPanes) As TaskPane
            Get
                If Not _d.ContainsKey(Index) Then _d(Index) = New TaskPane
                Return _d(Index)
            End Get
        End Property
    End Class

    Public Class TaskPane
        Public Property Visible As Boolean
    End Class

    Public Enum WdBorderDistanceFrom
        wdBorderDistanceFromText = 0
        wdBorderDistanceFromPageEdge = 1
    End Enum

    Public Enum WdBorderType
        wdBorderTop = -1
        wdBorderLeft = -2
        wdBorderBottom = -3
        wdBorderRight = -4
    End Enum

    Public Enum WdBrowseTarget
        wdBrowsePage = 1
    End Enum

    Public Enum WdCollapseDirection
        wdCollapseEnd = 0
        wdCollapseStart = 1
    End Enum

    Public Enum WdColor
        wdColorAutomatic = -16777216
    End Enum

    Public Enum WdFieldShading
        wdFieldShadingAlways = 1
        wdFieldShadingWhenSelected = 2
    End Enum

    Public Enum WdFieldType
        wdFieldEmpty = -1
        wdFieldPage = 33
    End Enum

    Public Enum WdFindWrap
        wdFindStop = 0
    End Enum

    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
        wdHeaderFooterFirstPage = 2
        wdHeaderFooterEvenPages = 3
    End Enum

    Public Enum WdInformation
        wdWithInTable = 12
    End Enum

    Public Enum WdLanguageID
        wdLanguageNone = 0
    End Enum

    Public Enum WdLineStyle
        wdLineStyleNone = 0
        wdLineStyleSingle = 1
    End Enum

    Public Enum WdLineWidth
        wdLineWidth050pt = 4
    End Enum

    Public Enum WdRelativeHorizontalPosition
        wdRelativeHorizontalPositionMargin = 0
    End Enum

    Public Enum WdRelativeVerticalPosition
        wdRelativeVerticalPositionMargin = 0
    End Enum

    Public Enum WdRulerStyle
        wdAdjustNone = 0
    End Enum

    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
    End Enum

    Public Enum WdTabAlignment
        wdAlignTabLeft = 0
        wdAlignTabRight = 2
    End Enum

    Public Enum WdTabLeader
        wdTabLeaderSpaces = 0
        wdTabLeaderDots = 1
    End Enum

    Public Enum WdTaskPanes
        wdTaskPaneTranslate = 3
    End Enum

    Public Enum WdUnderline
        wdUnderlineNone = 0
        wdUnderlineSingle = 1
    End Enum

    Public Enum WdUnits
        wdCharacter = 1
        wdParagraph = 4
        wdLine = 5
        wdStory = 6
    End Enum

    Public Enum WdViewType
        wdPrintView = 3
    End Enum

    Public Enum WdWindowState
        wdWindowStateNormal = 0
        wdWindowStateMaximize = 1
        wdWindowStateMinimize = 2
    End Enum

    Public Enum WdWrapSideType
        wdWrapBoth = 0
    End Enum

    Public Enum WdWrapType
        wdWrapNone = 3
    End Enum

End Namespace
