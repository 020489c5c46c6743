' At PowerPoint startup, reads a publisher key under HKEY_LOCAL_MACHINE that lists installed
' products and, for each product subkey, brings PowerPoint's add-in list and the user's folders
' and HKEY_CURRENT_USER values in line with the files present under Program Files (x86).
' ThisAddIn_Startup calls PerformManagerDuties, which first fills the user-wide fields and then
' loops over products, overwriting the per-product fields before calling LoadAddins or
' RemoveAddins and then LoadProductFiles or RemoveProductFiles. Those helpers take no parameters
' and read only the fields, so they work on whichever product the loop last loaded. The generated
' region sets up the host Application and task panes that this code depends on.
Imports System.IO
Imports Microsoft.Win32
Imports System.IO.Path
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.PowerPoint

<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 System.Security.Permissions.PermissionSetAttribute(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Dim Publisher As String = "Contoso Media"
    ''' <summary>
    ''' The same relative path is opened under HKEY_LOCAL_MACHINE for the product list and under
    ''' HKEY_CURRENT_USER for per-user settings.
    ''' </summary>
    Dim PubRegHive As String = "Software\" & Publisher
    ''' <summary>
    ''' Per-product fields, overwritten on each pass of the product loop in PerformManagerDuties;
    ''' after the loop they keep the values of the last product read.
    ''' </summary>
    Dim ProductName As String = String.Empty
    Dim ProductAddin As String = String.Empty
    Dim ProductMajor As String = String.Empty
    Dim ProductMinor As String = String.Empty
    Dim ProductIcon As String = String.Empty
    Dim ProductFiles As String = String.Empty
    Dim ProductPriorMajor As String = String.Empty
    Dim ProductMajorNumber As Integer = 0
    ''' <summary>
    ''' Full registry key names in the "HKEY_CURRENT_USER\..." form that
    ''' My.Computer.Registry.GetValue and SetValue accept; for product "p" at major version 5,
    ''' HKEY_CU_Path is HKEY_CURRENT_USER\Software\&lt;publisher&gt;\p\5.0.
    ''' </summary>
    Dim HKEY_CU As String = String.Empty
    Dim HKEY_CU_Prod As String = String.Empty
    Dim HKEY_CU_Path As String = String.Empty
    Dim CommonSubPath As String = String.Empty
    Dim LoadBehavior As Integer = 0
    Dim LoadMasters As Integer = 0
    Dim PPTAddin As Microsoft.Office.Interop.PowerPoint.AddIn
    Dim WordAddin As Microsoft.Office.Interop.Word.AddIn
    Dim pApp As Microsoft.Office.Interop.PowerPoint.Application
    Dim wApp As Microsoft.Office.Interop.Word.Application
    Dim OfficeVersion As String = String.Empty
    Dim ActualVersion As String = String.Empty
    Dim UserAppData As String = String.Empty
    Dim UserDocuments As String = String.Empty
    Dim UserHome As String = String.Empty
    Dim UserTemplates As String = String.Empty
    ''' <summary>
    ''' Folder paths of the quiz collections under the current product's master path, each ending in
    ''' a backslash; set only when the product's Program Files MASTER folder exists.
    ''' </summary>
    Dim DefaultCollection As String = String.Empty
    Dim ElegantCollection As String = String.Empty
    Dim ModernCollection As String = String.Empty
    Dim IdCollection As String = String.Empty
    Dim WritersCollection As String = String.Empty

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        PerformManagerDuties()
    End Sub

    Private Sub PerformManagerDuties()
        ' Sets the thread's UI culture to Office's UI language so the My.Resources strings used
        ' below as collection folder names resolve against that culture.
        Dim UILanguageID As Integer = Application.LanguageSettings.LanguageID(MsoAppLanguageID.msoLanguageIDUI)
        Dim UICulture As New Globalization.CultureInfo(UILanguageID)
        System.Threading.Thread.CurrentThread.CurrentUICulture = UICulture

        Dim addinsub As Microsoft.Win32.RegistryKey
        ' When this key is absent nothing else runs: no registry values, folders or add-ins are
        ' touched.
        addinsub = My.Computer.Registry.LocalMachine.OpenSubKey(PubRegHive & "\Add-in Manager PPT")

        If addinsub IsNot Nothing Then
            ' Reads the host Application through Globals.ThisAddIn, which Initialize assigns
            ' before startup is raised.
            pApp = Globals.ThisAddIn.Application
            Me.OfficeVersion = pApp.Version
            ' Build is split on dots and its first part compared to a number; for example build
            ' "10730.20102" gives "10730", which is below 10827, so a version reported as "16.0"
            ' is stored as "17.0".
            Dim buildParts As String() = Split(pApp.Build, ".")
            Me.ActualVersion = pApp.Version
            If Me.ActualVersion = "16.0" And buildParts(0) < 10827 Then Me.ActualVersion = "17.0" 'Adjust for September 2020 misnamed release

            Me.HKEY_CU = "HKEY_CURRENT_USER\" & PubRegHive
            ' GetValue returns the default Nothing when the key or value is missing, so
            ' OfficeVersion is written only once and never overwritten on later starts.
            If String.IsNullOrEmpty(My.Computer.Registry.GetValue(HKEY_CU, "OfficeVersion", Nothing)) Then _
                My.Computer.Registry.SetValue(HKEY_CU, "OfficeVersion", Me.ActualVersion) 'Initialize Office Version on Addin Manager < version 10

            Me.UserAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\"
            Me.UserHome = System.Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\"

            If My.Computer.Registry.CurrentUser.OpenSubKey(PubRegHive) Is Nothing Then My.Computer.Registry.CurrentUser.CreateSubKey(PubRegHive)
            If System.IO.Directory.Exists(Me.UserAppData & Publisher) = False Then System.IO.Directory.CreateDirectory(Me.UserAppData & Publisher)

            ' The documents path is stored in HKEY_CURRENT_USER the first time and always read
            ' back from there, so a value changed in the registry wins over the profile default.
            If String.IsNullOrEmpty(My.Computer.Registry.GetValue(HKEY_CU, "zPath", Nothing)) Then
                Me.UserDocuments = System.Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Documents\"
                If Not String.IsNullOrEmpty(Me.UserDocuments) Then My.Computer.Registry.SetValue(HKEY_CU, "zPath", Me.UserDocuments)
            End If
            Me.UserDocuments = My.Computer.Registry.GetValue(HKEY_CU, "zPath", Nothing)
            ' Later code appends folder names straight onto this path, so it must end with a
            ' backslash.
            If Not Me.UserDocuments.EndsWith("\") Then Me.UserDocuments = Me.UserDocuments & "\"

            'Initialize the Default Templates Directory
            If String.IsNullOrEmpty(My.Computer.Registry.GetValue(HKEY_CU, "zUserTemplates", Nothing)) Then
                Me.UserTemplates = Me.UserAppData & "Microsoft\Templates\"
                My.Computer.Registry.SetValue(HKEY_CU, "zUserTemplates", Me.UserTemplates)
            End If

            ' As with the documents path, the registry value is the source of truth and is
            ' normalized to end with a backslash.
            Me.UserTemplates = My.Computer.Registry.GetValue(HKEY_CU, "zUserTemplates", Nothing)
            If Not Me.UserTemplates.EndsWith("\") Then Me.UserTemplates = Me.UserTemplates & "\"

            'Step through the list of DORLETOR Products
            Dim subKeys() As String = addinsub.GetSubKeyNames
            ' Each subkey name is a product; an empty subkey list skips the loop and only closes
            ' the key.
            For ctr = 0 To subKeys.Count - 1
                If Not String.IsNullOrEmpty(subKeys(ctr)) Then
                    Me.ProductName = subKeys(ctr)
                    Dim productKey As Microsoft.Win32.RegistryKey = addinsub.OpenSubKey(Me.ProductName)
                    ' Each registry value is converted implicitly to the field's type; a missing
                    ' numeric value becomes 0 and a missing string value becomes Nothing.
                    Me.ProductMajorNumber = productKey.GetValue("Major Version")
                    Me.ProductMajor = Me.ProductMajorNumber.ToString & ".0"
                    Me.ProductMinor = productKey.GetValue("Minor Version")
                    ' The prior major version is one less than the current one, so major 5 gives
                    ' "4.0"; LoadProductFiles uses it to find an earlier copy of the writers
                    ' collection.
                    Me.ProductPriorMajor = (Me.ProductMajorNumber - 1).ToString & ".0"
                    Me.ProductAddin = productKey.GetValue("ProductAddin")
                    Me.LoadBehavior = productKey.GetValue("LoadBehavior")
                    Me.LoadMasters = productKey.GetValue("ProductMasters")
                    Me.ProductIcon = productKey.GetValue("ProductIcon")
                    productKey.Close()

                    Me.HKEY_CU_Prod = Me.HKEY_CU & "\" & Me.ProductName
                    Me.HKEY_CU_Path = Me.HKEY_CU_Prod & "\" & Me.ProductMajor
                    ' With a leading and trailing backslash, this joins directly onto the Program
                    ' Files (x86) folder path to give the product's install folder.
                    Me.CommonSubPath = "\" & Me.Publisher & "\" & Me.ProductName & "\" & Me.ProductMajor & "\"
                    Me.ProductFiles = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & Me.CommonSubPath

                    ' The add-in is loaded if its file is in either the Addins or the Templates
                    ' subfolder; otherwise any copy of it registered in PowerPoint is removed.
                    If System.IO.File.Exists(Me.ProductFiles & "Addins\" & Me.ProductAddin) _
                        Or System.IO.File.Exists(Me.ProductFiles & "Templates\" & Me.ProductAddin) Then LoadAddins() Else RemoveAddins()
                    ' Master and online paths are written only when absent, so values already set
                    ' for this product and major version are kept.
                    If String.IsNullOrEmpty(My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "DORLETOR_MasterPath", Nothing)) Then
                        My.Computer.Registry.SetValue(Me.HKEY_CU_Path, "DORLETOR_MasterPath", Me.UserAppData & Me.Publisher & "\" & Me.ProductName & "\" & Me.ProductMajor & "\")
                    End If
                    If String.IsNullOrEmpty(My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "DORLETOR_OnlinePath", Nothing)) Then
                        My.Computer.Registry.SetValue(Me.HKEY_CU_Path, "DORLETOR_OnlinePath", Me.ProductFiles & "QLM\Release\")
                    End If

                    'Does the QLM Master exist?
                    If System.IO.Directory.Exists(Me.ProductFiles & "MASTER") Then
                        'Step through the Addin Files for this Product
                        'Step 1. Determine if Quiz Collections Exist
                        Me.DefaultCollection = My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "DORLETOR_MasterPath", Nothing) & "MASTER\" & My.Resources.Collection_Default & "\"
                        Me.ElegantCollection = My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "DORLETOR_MasterPath", Nothing) & "MASTER\" & My.Resources.Collection_Elegant & "\"
                        Me.ModernCollection = My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "DORLETOR_MasterPath", Nothing) & "MASTER\" & My.Resources.Collection_Modern & "\"
                        Me.IdCollection = My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "DORLETOR_MasterPath", Nothing) & "MASTER\" & My.Resources.Collection_ID & "\"
                        Me.WritersCollection = My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "DORLETOR_MasterPath", Nothing) & "MASTER\" & My.Resources.Collection_Writers & "\"
                        ' Called only here, after the current product's fields and collection
                        ' paths are set; its result is not used.
                        LoadProductFiles()
                    Else
                        'Does the QLM exist in the User's AppData Folder
                        RemoveProductFiles()
                    End If
                End If
            Next
            ' Closes the key only after the loop, since each product subkey is opened from it.
            addinsub.Close()
        End If
    End Sub

    ''' <summary>
    ''' Copies the current product's collections into the user's master folder and records the
    ''' installed minor version. It does work only when LoadMasters is 3 and returns False
    ''' otherwise, or when the master path value is empty.
    ''' </summary>
    Private Function LoadProductFiles() As Boolean
        Dim PriorCollectionLoc As String = String.Empty
        Dim AppVersion As String = String.Empty
        Dim MajorVersion As String = String.Empty

        If LoadMasters = 3 Then
            If String.IsNullOrEmpty(My.Computer.Registry.GetValue(HKEY_CU_Path, "DORLETOR_MasterPath", Nothing)) Then Return False
            Dim MasterPath As String = My.Computer.Registry.GetValue(HKEY_CU_Path, "DORLETOR_MasterPath", Nothing) & "MASTER\"
            ' True only when this call created the MASTER folder, which is the only case where a
            ' collection from the prior major version is looked for.
            Dim MasterIsNew As Boolean
            If Not System.IO.Directory.Exists(MasterPath) Then
                System.IO.Directory.CreateDirectory(MasterPath)
                MasterIsNew = True
            Else
                MasterIsNew = False
            End If

            ' DefaultCollection equals MasterPath plus the default collection name, so after this
            ' line the default collection exists in the master folder for the copy at the fallback
            ' below.
            If System.IO.Directory.Exists(Me.DefaultCollection) = False Then FileIO.FileSystem.CopyDirectory(Me.ProductFiles & "MASTER\" & My.Resources.Collection_Default, DefaultCollection)
            Select Case Me.ProductName
                ' This one product gets a documents subfolder and a version record, but no writers
                ' collection and no conversion flag.
                Case Is = "selledor"
                    If Not System.IO.Directory.Exists(Me.UserDocuments & "DORLETOR Selledor\") Then System.IO.Directory.CreateDirectory(Me.UserDocuments & "DORLETOR Selledor\")
                    ' The registry value is compared as text; writing it only when it differs
                    ' avoids a registry write on every start.
                    If Not Me.ProductMinor = My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "AppVersion", Nothing) Then _
                        My.Computer.Registry.SetValue(Me.HKEY_CU_Path, "AppVersion", Me.ProductMinor)

                Case Else
                    'Is Writers Quiz Collection Present
                    If MasterIsNew Then
                        ' For example, a new 5.0 master folder looks for the writers collection
                        ' under the user's 4.0 master folder and remembers that folder if found.
                        If System.IO.Directory.Exists(Me.UserAppData & Me.Publisher & "\" & Me.ProductName & "\" & Me.ProductPriorMajor & "\MASTER\" & My.Resources.Collection_Writers) Then _
                            PriorCollectionLoc = Me.UserAppData & Me.Publisher & "\" & Me.ProductName & "\" & Me.ProductPriorMajor & "\MASTER\"
                    End If
                    ' An existing writers collection is never overwritten; a missing one is taken
                    ' from the prior version if found, else copied from the default collection.
                    If System.IO.Directory.Exists(MasterPath & My.Resources.Collection_Writers) = False Then
                        If Not String.IsNullOrEmpty(PriorCollectionLoc) Then
                            FileIO.FileSystem.CopyDirectory(PriorCollectionLoc & My.Resources.Collection_Writers, MasterPath & My.Resources.Collection_Writers)
                        Else
                            FileIO.FileSystem.CopyDirectory(MasterPath & My.Resources.Collection_Default, MasterPath & My.Resources.Collection_Writers)
                        End If
                    End If

                    ' A changed minor version, say stored "4" and installed "5", stores "5" and
                    ' sets zConvert to 1; equal values leave both untouched.
                    If Not Me.ProductMinor = My.Computer.Registry.GetValue(Me.HKEY_CU_Path, "AppVersion", Nothing) Then
                        My.Computer.Registry.SetValue(Me.HKEY_CU_Path, "AppVersion", Me.ProductMinor)
                        My.Computer.Registry.SetValue(Me.HKEY_CU_Path, "zConvert", 1)
                    End If
            End Select
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds the product's add-in file, from the Addins folder or else the Templates folder, to
    ''' PowerPoint's add-ins and loads it; LoadBehavior 3 loads it at every start.
    ''' </summary>
    Private Sub LoadAddins()
        Dim AddinFile As String = Me.ProductFiles & "Addins\" & Me.ProductAddin
        ' When called from the existence test in PerformManagerDuties, at least one of the two
        ' paths exists, with the Addins folder tried first.
        If Not System.IO.File.Exists(AddinFile) Then AddinFile = Me.ProductFiles & "Templates\" & Me.ProductAddin
        ' The add-in returned by Add is kept in PPTAddin so its Loaded and AutoLoad states can be
        ' set.
        Me.PPTAddin = pApp.AddIns.Add(AddinFile)
        Me.PPTAddin.Loaded = MsoTriState.msoTrue
        Me.PPTAddin.AutoLoad = If(Me.LoadBehavior = 3, MsoTriState.msoTrue, MsoTriState.msoFalse)
    End Sub

    ''' <summary>
    ''' Unloads and removes the product's add-in from PowerPoint's add-ins once its file is gone.
    ''' </summary>
    Private Sub RemoveAddins()
        ' Walks from the last index down because Remove shifts every later add-in's index down by
        ' one.
        For i = pApp.AddIns.Count To 1 Step -1
            Me.PPTAddin = pApp.AddIns(i)
            ' Matches on the file name after a backslash, ignoring case, so a registration of the
            ' same file name from any folder is unloaded and removed.
            If Me.PPTAddin.FullName.EndsWith("\" & Me.ProductAddin, StringComparison.OrdinalIgnoreCase) Then
                Me.PPTAddin.Loaded = MsoTriState.msoFalse
                pApp.AddIns.Remove(i)
            End If
        Next
    End Sub

    Private Function RemoveProductFiles() As Boolean
        Return True
    End Function

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub

#Region "VSTO generated code"

    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0")> _
    Friend WithEvents Application As Microsoft.Office.Interop.PowerPoint.Application

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New(ByVal factory As Microsoft.Office.Tools.Factory, ByVal serviceProvider As System.IServiceProvider)
        ' Globals.Factory is set here, before Initialize runs InitializeControls, which creates
        ' the task pane collection through it.
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' The Application must be fetched and Globals.ThisAddIn set before startup, since
        ' PerformManagerDuties reads the Application through Globals.ThisAddIn.
        Me.Application = Me.GetHostItem(Of Microsoft.Office.Interop.PowerPoint.Application)(GetType(Microsoft.Office.Interop.PowerPoint.Application), "Application")
        Globals.ThisAddIn = Me
        Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' Raises the Startup event, which ThisAddIn_Startup handles to run PerformManagerDuties.
        Me.OnStartup()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub InitializeDataBindings()
        ' Data binding happens between BeginInit and EndInit on both the add-in and its task pane
        ' collection.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeCachedData()
        ' Cached data is filled only when a data host exists and its cache is already initialized;
        ' otherwise this does nothing.
        If (Not (Me.DataHost) Is Nothing) Then
            If Me.DataHost.IsCacheInitialized Then
                Me.DataHost.FillCachedData(Me)
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeData()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BindToData()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        ' StartCaching, StopCaching, IsCached and NeedsFill each pass this add-in and the member
        ' name to the data host.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        ' Needs the task pane collection that InitializeControls creates; EndInitialization closes
        ' the two in reverse order.
        Me.CustomTaskPanes.BeginInit()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        ' The collection takes no host item or container and is named "CustomTaskPanes"; it is
        ' owned by this add-in and disposed in OnShutdown.
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0"), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        ' Task panes are disposed before the base shutdown runs.
        CType(Me.CustomTaskPanes, System.IDisposable).Dispose()
        MyBase.OnShutdown()
    End Sub

#End Region


End Class
