<System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "14.0.0.0")> _
Partial Friend NotInheritable Class Globals

    Private Sub New()
    End Sub

    Private Shared _ThisAddin As ThisAddin

    '''<summary>
    '''Returns the Add-in object.
    '''</summary>
    Friend Shared Property ThisAddin() As ThisAddin
        Get
            Return _ThisAddin
        End Get
        Set(ByVal value As ThisAddin)
            If _ThisAddin Is Nothing Then
                _ThisAddin = value
            Else
                Throw New NotSupportedException()
            End If
        End Set
    End Property

    Private Shared _factory As Microsoft.Office.Tools.Factory

    '''<summary>
    '''Returns the Factory object.
    '''</summary>
    Friend Shared Property Factory() As Microsoft.Office.Tools.Factory
        Get
            Return _factory
        End Get
        Set(ByVal value As Microsoft.Office.Tools.Factory)
            If _factory Is Nothing Then
                _factory = value
            Else
                Throw New NotSupportedException()
            End If
        End Set
    End Property

End Class
