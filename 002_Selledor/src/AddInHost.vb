Namespace Global.AddInHost

    ''' <summary>
    ''' The add-in object and its Factory, each set once by ThisAddin (VSTO's Globals under another name).
    ''' </summary>
    Public NotInheritable Class AddInHost

        Private Sub New()
        End Sub

        Private Shared _ThisAddin As Global.Selledor.ThisAddin
        Private Shared _factory As Microsoft.Office.Tools.Factory

        Public Shared Property ThisAddin() As Global.Selledor.ThisAddin
            Get
                Return _ThisAddin
            End Get
            Set(ByVal value As Global.Selledor.ThisAddin)
                If _ThisAddin IsNot Nothing Then Throw New NotSupportedException()
                _ThisAddin = value
            End Set
        End Property

        Public Shared Property Factory() As Microsoft.Office.Tools.Factory
            Get
                Return _factory
            End Get
            Set(ByVal value As Microsoft.Office.Tools.Factory)
                If _factory IsNot Nothing Then Throw New NotSupportedException()
                _factory = value
            End Set
        End Property

    End Class

End Namespace
