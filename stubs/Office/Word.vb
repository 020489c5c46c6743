' Stand-in for the Word object model (Microsoft.Office.Interop.Word).
Namespace Microsoft.Office.Interop.Word

    Public Class AddIn
        Public Property Name As String
        Public Property Installed As Boolean
    End Class

    <Global.System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
    End Class

End Namespace
