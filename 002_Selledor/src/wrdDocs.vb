Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Tools.Ribbon
Imports System.Reflection

Module wrdDocs

    Public DemoMode As Boolean = False
#Region "Functions"

    
#End Region

End Module
