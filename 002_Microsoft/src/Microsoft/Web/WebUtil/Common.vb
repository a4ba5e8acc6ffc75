Namespace Microsoft.Web.WebUtil
    Friend Module Common
        ''' <summary>A configuration text read as a Boolean: "True"/"False", or a number (non-zero is True).</summary>
        Public Function ExpToBoolean(ByVal value As String) As Boolean
            Dim result As Boolean
            If Boolean.TryParse(Trim(value), result) Then Return result
            Return Val(value) <> 0
        End Function
    End Module
End Namespace
