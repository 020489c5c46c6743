Imports System.Runtime.InteropServices

''' <summary>What AddInUtilities offers other programs through COM.</summary>
<ComVisible(True)>
<InterfaceType(ComInterfaceType.InterfaceIsDual)>
Public Interface IAddInUtilities
    Sub ImportData()
End Interface
