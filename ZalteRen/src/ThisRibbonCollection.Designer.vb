Partial NotInheritable Class Globals

    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            If ((Not (_ThisRibbonCollection) Is Nothing) _
                        = False) Then
                _ThisRibbonCollection = New ThisRibbonCollection(_factory.GetRibbonFactory)
            End If
            Return _ThisRibbonCollection
        End Get
    End Property

    Private Shared _ThisRibbonCollection As ThisRibbonCollection
End Class

<System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0")> _
Partial Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
