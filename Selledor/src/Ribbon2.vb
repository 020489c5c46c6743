Imports System.Text.RegularExpressions
Imports Office = Microsoft.Office.Core

''' <summary>
''' The SelledorSolo ribbon. Its XML is Ribbon2.xml, embedded beside it; a label written {name} is
''' filled from ResourceStrings when Office asks for the XML. The first command clicked loads the
''' working folders and runs the licence check once; every command but About and Register runs
''' only while that check has passed.
''' </summary>
<Runtime.InteropServices.ComVisible(True)>
Public Class Ribbon2
    Implements Office.IRibbonExtensibility

    ''' <summary>
    ''' Holds the ribbon handed over by Ribbon_Load; nothing in this class reads it.
    ''' </summary>
    Public Shared ribbon As Office.IRibbonUI
    Public Shared FirstTimeRibbonClick As Boolean
    ''' <summary>
    ''' The text GetTimeValue returns. It changes only when OnTimeChange's text is accepted by
    ''' Notes.TagSlideTime.
    ''' </summary>
    Public Shared TimeValue As String
    Public Shared addinRegisteredOk As Boolean
    ''' <summary>
    ''' Set only inside FirstClick, so once the first-time work has succeeded, the licence result
    ''' stays fixed for the rest of the session.
    ''' </summary>
    Private Shared CheckPassed As Boolean

    ''' <summary>
    ''' Each {word} placeholder in the embedded XML is replaced by the resource string of that name,
    ''' XML-escaped so that characters such as &amp; or &lt; cannot break the markup. For example, a
    ''' label "{About}" becomes the escaped text of the About resource.
    ''' </summary>
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Office.IRibbonExtensibility.GetCustomUI
        Using reader As New IO.StreamReader(GetType(Ribbon2).Assembly.GetManifestResourceStream("Selledor.Ribbon2.xml"))
            Return Regex.Replace(reader.ReadToEnd(), "\{(\w+)\}", Function(m) Security.SecurityElement.Escape(Resources.ResourceStrings.ResourceManager.GetString(m.Groups(1).Value)))
        End Using
    End Function

    Public Sub Ribbon_Load(ByVal ribbonUI As Office.IRibbonUI)
        ribbon = ribbonUI
    End Sub

    Private Shared ReadOnly Property Addin As ThisAddin
        Get
            Return Globals.ThisAddin
        End Get
    End Property

    ''' <summary>A failed LoadVariables leaves the first-time work to the next click.</summary>
    Private Shared Sub FirstClick()
        ' AndAlso keeps LoadVariables from running once the first-time flag is cleared. If
        ' LoadVariables returns False, the flag stays set and the whole step is retried on the
        ' next click.
        If FirstTimeRibbonClick AndAlso Addin.LoadVariables() Then
            FirstTimeRibbonClick = False
            CheckPassed = ProductInit()
        End If
    End Sub

    ''' <summary>
    ''' Gate used by every command except About and Register. It runs FirstClick first, so whichever
    ''' command is clicked first does the loading.
    ''' </summary>
    Private Shared Function Allowed() As Boolean
        FirstClick()
        ' No warning is shown while the first-time work is still pending. For example, if
        ' LoadVariables failed, FirstTimeRibbonClick is still True and CheckPassed is False, so
        ' the command silently does nothing.
        If Not CheckPassed AndAlso Not FirstTimeRibbonClick Then
            MessageBox.Show(ThisAddin.ProductName & " is not registered, so this command cannot run. Click Register to register it.", ThisAddin.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return CheckPassed
    End Function

    ''' <summary>
    ''' About and Register call FirstClick but skip Allowed, so they stay usable when the check
    ''' fails, and they never show the warning.
    ''' </summary>
    Public Sub OnAbout(ByVal control As Office.IRibbonControl)
        FirstClick()
        Addin.zAPPsAbout()
    End Sub
    Public Sub OnRegister(ByVal control As Office.IRibbonControl)
        FirstClick()
        LaunchLicenseWizard()
    End Sub
    Public Sub OnUserPref(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.SetUserPref()
    End Sub
    Public Sub OnTagAdd(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.TagAdd()
    End Sub
    Public Sub OnTagReset(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.TagReset(False)
    End Sub
    Public Sub OnCount(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsCount()
    End Sub
    Public Sub OnDocLayout(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.ShowDocLayoutTaskPane()
    End Sub
    Public Sub OnExtract(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsExtract()
    End Sub
    Public Sub OnExportText(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsExportText()
    End Sub
    Public Sub OnImportText(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsImportText()
    End Sub
    Public Sub OnChangeLanguage(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsChangeLanguage()
    End Sub
    Public Sub OnSaveSld(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsSaveSld()
    End Sub
    Public Sub OnSavePic(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsSavePic()
    End Sub
    Public Sub OnSaveCht(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsSaveCht()
    End Sub
    Public Sub OnSaveSmt(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsSaveSmt()
    End Sub
    Public Sub OnSaveTbl(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsSaveTbl()
    End Sub
    Public Sub OnLink(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsLink()
    End Sub
    Public Sub OnInsertPictures(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPsImport()
    End Sub
    Public Sub OnAccessibility(ByVal control As Office.IRibbonControl)
        ' Call is needed to invoke a method directly on a New expression. The form is shown
        ' modally.
        If Allowed() Then Call New frmAccessibility().ShowDialog()
    End Sub
    Public Sub OnTitler(ByVal control As Office.IRibbonControl)
        If Allowed() Then Addin.zAPPs508Titler()
    End Sub
    ''' <summary>The control id names the block: Pririno_ZPI presenter, Pririno_ZPP participant, any other producer.</summary>
    Public Sub OnNotesBlock(ByVal control As Office.IRibbonControl)
        If Allowed() Then Notes.MarkNotes(control.Id)
    End Sub
    ''' <summary>The control id names the label (Pririno_vcSay ... Pririno_vcFiles); any other id is the time label.</summary>
    Public Sub OnNotesLabel(ByVal control As Office.IRibbonControl)
        If Allowed() Then Notes.AddNoteLabel(control.Id)
    End Sub
    Public Sub OnValidateNotes(ByVal control As Office.IRibbonControl)
        If Allowed() Then Notes.ValidateScriptDocument()
    End Sub

    Public Function GetTimeValue(ByVal control As Office.IRibbonControl) As String
        Return TimeValue
    End Function
    ''' <summary>
    ''' AndAlso means TagSlideTime is not called when the command is blocked. In that case, or when
    ''' the tag is refused, TimeValue keeps its previous text.
    ''' </summary>
    Public Sub OnTimeChange(ByVal control As Office.IRibbonControl, ByVal text As String)
        If Allowed() AndAlso Notes.TagSlideTime(text) Then TimeValue = text
    End Sub
End Class
