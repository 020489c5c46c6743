Namespace Global.StringLookup

    ''' <summary>
    ''' Stand-in for the table of hidden strings. It decodes nothing: each id is handed back as text.
    ''' </summary>
    Public NotInheritable Class StringLookup
        Public Shared Function GetString(id As Integer) As String
            Return CStr(id)
        End Function
    End Class

End Namespace
