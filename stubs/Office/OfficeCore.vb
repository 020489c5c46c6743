' Stand-in for the Office core library (Microsoft.Office.Core): the ribbon interfaces the host
' uses to talk to an add-in's ribbon, language settings, the file dialog, the TextFrame2 view of
' PowerPoint text and the enums the add-ins name.
Imports System.Windows.Forms
Imports PP = Microsoft.Office.Interop.PowerPoint

Namespace Microsoft.Office.Core

    Public Interface IRibbonExtensibility
        Function GetCustomUI(ribbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(controlID As String)
        Sub ActivateTab(controlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
        ReadOnly Property Context As Object
    End Interface

    Public Enum MsoAppLanguageID
        msoLanguageIDUI = 2
    End Enum

    Public Class LanguageSettings
        Private ReadOnly _ids As New Dictionary(Of MsoAppLanguageID, Integer)

        Public Sub New(uiLanguage As Integer)
            _ids(MsoAppLanguageID.msoLanguageIDUI) = uiLanguage
        End Sub

        Default Public ReadOnly Property LanguageID(id As MsoAppLanguageID) As Integer
            Get
                ' Only the UI language is stored, so asking for any other language id throws
                ' KeyNotFoundException in this stub, while Office answers for each of its ids.
                Return _ids(id)
            End Get
        End Property
    End Class

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoTriStateMixed = -2
    End Enum

    Public Enum MsoShapeType
        msoAutoShape = 1
        msoCallout = 2
        msoChart = 3
        msoComment = 4
        msoGroup = 6
        msoLinkedPicture = 11
        msoOLEControlObject = 12
        msoPicture = 13
        msoPlaceholder = 14
        msoTextEffect = 15
        msoMedia = 16
        msoTextBox = 17
        msoScriptAnchor = 18
        msoTable = 19
        msoCanvas = 20
        msoDiagram = 21
        msoSmartArt = 24
    End Enum

    Public Enum MsoScaleFrom
        msoScaleFromTopLeft = 0
    End Enum

    Public Enum MsoLanguageID
        msoLanguageIDEnglishUS = 1033
    End Enum

    Public Enum MsoPresetTextEffect
        msoTextEffect2 = 1
    End Enum

    Public Enum MsoFileDialogType
        msoFileDialogSaveAs = 2
        msoFileDialogFilePicker = 3
        msoFileDialogFolderPicker = 4
    End Enum

    ''' <summary>
    ''' The Office file and folder dialog. Show asks Chooser, which returns the chosen paths or
    ''' Nothing when cancelled; by default it shows the Windows Forms dialog of that kind, and tests
    ''' replace it to answer as a user would.
    ''' </summary>
    Public Class FileDialog
        Public Shared Chooser As Func(Of FileDialog, String()) = AddressOf Ask
        Private ReadOnly _execute As Action(Of String)

        ''' <summary>execute is what Execute does with each chosen path (Word's Save As saves to it).</summary>
        Friend Sub New(type As MsoFileDialogType, Optional execute As Action(Of String) = Nothing)
            DialogType = type
            _execute = execute
        End Sub

        Public ReadOnly Property DialogType As MsoFileDialogType
        Public Property Title As String = ""
        Public Property InitialFileName As String = ""
        Public Property AllowMultiSelect As Boolean = True
        Public ReadOnly Property Filters As New FileDialogFilters
        Public ReadOnly Property SelectedItems As New FileDialogSelectedItems

        ''' <summary>-1 when the user chose, 0 when cancelled.</summary>
        Public Function Show() As Integer
            Dim chosen = Chooser(Me)
            SelectedItems.L.Clear()
            If chosen Is Nothing OrElse chosen.Length = 0 Then Return 0
            SelectedItems.L.AddRange(If(AllowMultiSelect, chosen, chosen.Take(1)))
            Return -1
        End Function

        Public Sub Execute()
            If _execute IsNot Nothing Then SelectedItems.L.ForEach(_execute)
        End Sub

        Private Shared Function Ask(d As FileDialog) As String()
            If d.DialogType = MsoFileDialogType.msoFileDialogFolderPicker Then
                Using f As New FolderBrowserDialog With {.Description = d.Title, .SelectedPath = d.InitialFileName}
                    Return If(f.ShowDialog() = DialogResult.OK, {f.SelectedPath}, Nothing)
                End Using
            End If
            Using f As Global.System.Windows.Forms.FileDialog = If(d.DialogType = MsoFileDialogType.msoFileDialogSaveAs, New SaveFileDialog, New OpenFileDialog With {.Multiselect = d.AllowMultiSelect})
                f.Title = d.Title
                f.FileName = d.InitialFileName
                f.Filter = String.Join("|", d.Filters.L.Select(Function(p) p(0) & "|" & p(1).Replace(" ", "")))
                Return If(f.ShowDialog() = DialogResult.OK, f.FileNames, Nothing)
            End Using
        End Function
    End Class

    Public Class FileDialogFilters
        ''' <summary>
        ''' Starts empty in this stub, while an Office file picker starts with its own default
        ''' filters, so code that adds filters without clearing them sees a shorter list here.
        ''' </summary>
        Friend ReadOnly L As New List(Of String())

        Public Sub Add(Description As String, Extensions As String, Optional Position As Integer = 0)
            L.Insert(If(Position > 0, Math.Min(Position, L.Count + 1), L.Count + 1) - 1, {Description, Extensions})
        End Sub
    End Class

    Public Class FileDialogSelectedItems
        Friend ReadOnly L As New List(Of String)

        ''' <summary>1-based.</summary>
        Default Public ReadOnly Property Item(Index As Integer) As String
            Get
                Return L(Index - 1)
            End Get
        End Property
    End Class

    ''' <summary>The Office 2007 text view of a shape's text.</summary>
    Public Class TextFrame2
        Private ReadOnly _f As PP.TextFrame

        Friend Sub New(f As PP.TextFrame)
            _f = f
        End Sub

        Public ReadOnly Property HasText As MsoTriState
            Get
                Return _f.HasText
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange2
            Get
                Return New TextRange2(_f.TextRange)
            End Get
        End Property
    End Class

    Public Class TextRange2
        Private ReadOnly _r As PP.TextRange

        Friend Sub New(r As PP.TextRange)
            _r = r
        End Sub

        Public Property Text As String
            Get
                Return _r.Text
            End Get
            Set(value As String)
                _r.Text = value
            End Set
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return _r.Length
            End Get
        End Property

        ''' <summary>Replaces this text with the clipboard's.</summary>
        Public Function Paste() As TextRange2
            Return New TextRange2(_r.Paste())
        End Function
    End Class

End Namespace
