''' <summary>
''' Builds a text file line by line: Pop hands out an empty set of lines, Push adds one line and
''' hands the set back, ToString gives the lines in Push order.
''' </summary>
Public NotInheritable Class strBuilderPool

    Public Shared Function Pop() As Text.StringBuilder
        Return New Text.StringBuilder()
    End Function

    Public Shared Function Push(ByVal lines As Text.StringBuilder, ByVal line As String) As Text.StringBuilder
        Return lines.AppendLine(line)
    End Function

    Public Shared Shadows Function ToString(ByVal lines As Text.StringBuilder) As String
        Return lines.ToString()
    End Function
End Class
