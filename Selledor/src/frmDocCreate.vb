Imports Microsoft.Office.Interop.PowerPoint
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDocCreate
    Inherits System.Windows.Forms.Form

#Region "Description"
    '-------------------------------------------------------------------------------------------------------------------------------
    'Form description: Dialog that gathers the information required to create a new document based on the
    '                  active presentation.
    '-------------------------------------------------------------------------------------------------------------------------------
#End Region
#Region "Control_Defintions"
    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

#End Region
#Region "Object_Initialize"
    Private _intStateA As Integer
    Private _intStateB As Integer
    Private _selectiveCount As Integer
    Private _intStateD As Integer
    ''' <summary>
    ''' Field initializers run before the constructor body, so this reference is taken once when the
    ''' form is created. If ThisAddin is not yet set at that moment, construction fails with a
    ''' NullReferenceException.
    ''' </summary>
    Private _powerPointApp As Microsoft.Office.Interop.PowerPoint.Application = Globals.ThisAddin.Application     'Reference to the active instance of the PowerPoint
    'application.
    Private _presentation As Microsoft.Office.Interop.PowerPoint.Presentation   'Reference to the active presentation.
#End Region
#Region "Temporary_Variables"
    Private _flagA As Boolean
    Private _tagsVerified As Boolean
    ''' <summary>
    ''' VB array bounds are upper indices, so this holds 1000 entries, indexed 0 to 999.
    ''' </summary>
    Private _selectionItems(999) As String
    ''' <summary>
    ''' Holds 18 entries, indexed 0 to 17.
    ''' </summary>
    Private _layoutLabels(17) As String
    ''' <summary>
    ''' Declared with the same bound as _layoutLabels, so the same index addresses both arrays.
    ''' </summary>
    Private _layoutLabels2(17) As String
#End Region

    ''' <summary>
    ''' Every WithEvents control field stays Nothing until InitializeComponent returns. Any setup
    ''' that touches a control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' MyBase.Dispose sits in Finally, so the form is still released even if disposing the
        ' components throws.
        Try
            ' Components are disposed only when disposing is True, meaning Dispose was called from
            ' code. On the finalizer path, other managed objects may already have been collected.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
