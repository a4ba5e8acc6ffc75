Namespace Global.App
    ''' <summary>Tagging rules.</summary>
    Public NotInheritable Class TagManager
        ''' <summary>A fact can be added for a line item that has a unit.</summary>
        Public Shared Function IsEligibleForFactAdd(ByVal uomCode As String) As Boolean
            Return Trim(uomCode) <> ""
        End Function
    End Class
End Namespace
