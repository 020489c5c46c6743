Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Tools.Ribbon
Imports System.Reflection

Partial Module wrdDocs

#Region "Functions"

    ''' <summary>Builds the Word document from the slides; written by the document issue.</summary>
    Public Function PPTDoc_New() As Boolean
        Return False
    End Function
#End Region

End Module
