''' <summary>
''' Null and quoting helpers of the trial balance tagging (frm_TagTrial).
''' </summary>
Partial Public Module Common
    ''' <summary>A database value, or "" when it is Nothing or DBNull.</summary>
    Public Function ChkNull(ByVal value As Object) As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value
    End Function

    ''' <summary>A value as text for a quoted DataTable filter: Nothing reads "", a quote is doubled.</summary>
    Public Function QsN(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Replace(CStr(value), "'", "''")
    End Function

    ''' <summary>An element id taken from a locator reference: the part after "#" ("schema.xsd#id" gives "id").</summary>
    Public Function RemoveRefFromElementId(ByVal value As Object) As String
        Dim id As String = CStr(ChkNull(value))
        Return id.Substring(id.IndexOf("#"c) + 1)
    End Function
End Module
