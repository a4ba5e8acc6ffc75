''' <summary>
''' Conversions and the error box the company master form uses when it saves.
''' </summary>
Public NotInheritable Class BrasaTiaECP

    ''' <summary>The value as text; Nothing and DBNull give "".</summary>
    Public Shared Function Convert2String(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    ''' <summary>The text as a number; text that is not a number gives 0.</summary>
    Public Shared Function Convert2Decimal(ByVal value As String) As Decimal
        Dim result As Decimal
        Decimal.TryParse(value, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, result)
        Return result
    End Function

    ''' <summary>The text that stands for the flag: trueText when it is set, otherwise falseText.</summary>
    Public Shared Function Convert2Boolean(ByVal flag As Boolean, ByVal trueText As String, ByVal falseText As String) As String
        Return If(flag, trueText, falseText)
    End Function

    ''' <summary>Shows the error the server returned.</summary>
    Public Shared Function DisplayError(ByVal message As String) As DialogResult
        Return MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function
End Class
