''' <summary>Frm_Excel.11.vb: cell values read null-safe, two texts joined by a comma, errors logged.</summary>
Public NotInheritable Class clsGlobalFuncs
    ''' <summary>The cell's value; an empty cell counts as 0.</summary>
    Public Shared Function fcGetNumeric(ByVal value As Object) As Object
        If value Is Nothing OrElse IsDBNull(value) OrElse cleanstg(value) = "" Then Return 0
        Return value
    End Function
    Public Shared Function fcToStr(ByVal value As Object) As String
        Return CommonFunctions.CheckNullStr(value)
    End Function
    Public Shared Function fcLenString(ByVal value As Object) As Integer
        Return Len(fcToStr(value))
    End Function
    Public Shared Function fcContainString(ByVal value As Object, ByVal find As String) As Boolean
        Return fcToStr(value).Contains(find)
    End Function
    Public Shared Function fcHIENCOMMA(ByVal first As String, ByVal second As String) As String
        Return first & ", " & second
    End Function
    Public Shared Function fcExceptionToString(ByVal ex As Exception) As String
        Return ex.Message
    End Function
    ''' <summary>Writes the text to the error list of the debug output.</summary>
    Public Shared Sub fcExceptionLogs(ByVal text As String)
        Trace.WriteLine(text)
    End Sub
End Class
