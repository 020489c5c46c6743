Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports Microsoft.Office.Core
Imports System.Security.AccessControl

''' <summary>
''' Exposed to COM so other Office code can call it; it brings the host window forward and selects
''' the SelledorSolo ribbon tab.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
Public Class AddInUtilities
    Implements IAddInUtilities
    Public Sub ImportData() Implements IAddInUtilities.ImportData

        Globals.ThisAddin.Application.ActiveWindow.Activate()
        Ribbon2.ribbon.ActivateTab("SelledorSolo")

    End Sub

End Class
