Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ZalteRen.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>Folder name of the Default quiz collection.</summary>
        Friend ReadOnly Property Collection_Default() As String
            Get
                Return ResourceManager.GetString("Collection_Default", resourceCulture)
            End Get
        End Property

        '''<summary>Folder name of the Elegant quiz collection.</summary>
        Friend ReadOnly Property Collection_Elegant() As String
            Get
                Return ResourceManager.GetString("Collection_Elegant", resourceCulture)
            End Get
        End Property

        '''<summary>Folder name of the Modern quiz collection.</summary>
        Friend ReadOnly Property Collection_Modern() As String
            Get
                Return ResourceManager.GetString("Collection_Modern", resourceCulture)
            End Get
        End Property

        '''<summary>Folder name of the ID quiz collection.</summary>
        Friend ReadOnly Property Collection_ID() As String
            Get
                Return ResourceManager.GetString("Collection_ID", resourceCulture)
            End Get
        End Property

        '''<summary>Folder name of the Writers quiz collection.</summary>
        Friend ReadOnly Property Collection_Writers() As String
            Get
                Return ResourceManager.GetString("Collection_Writers", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
