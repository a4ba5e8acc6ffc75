''' <summary>
''' Null helper of the fixed-asset schedule (FrmfixedassetsExcel3).
''' </summary>
Partial Public Module Common
    ''' <summary>A cell or database value, or "" when it is Nothing or DBNull.</summary>
    Public Function CheckDBNull(ByVal value As Object) As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value
    End Function
End Module
