''' <summary>
''' Text and value helpers the forms call bare: a cell or field as trimmed text, runs of spaces
''' made one, commas taken out, a value as text, number or flag, and a line to the console.
''' </summary>
Public Module TextCleanup
    ''' <summary>The value as trimmed text; Nothing and DBNull give "".</summary>
    Public Function cleanstg(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value.ToString().Trim()
    End Function
    ''' <summary>The text a StringBuilder (or any value) holds, trimmed.</summary>
    Public Function CleanString(ByVal value As Object) As String
        Return cleanstg(value)
    End Function
    Public Function CleanStringA(ByVal value As Object) As String
        Return cleanstg(value)
    End Function
    Public Function CleanText(ByVal value As Object) As String
        Return cleanstg(value)
    End Function
    ''' <summary>The text with every run of white space made one space, trimmed.</summary>
    Public Function ClearMultiSpace(ByVal value As Object) As String
        Return Text.RegularExpressions.Regex.Replace(cleanstg(value), "\s+", " ")
    End Function
    ''' <summary>The text with its commas taken out.</summary>
    Public Function CommaCodeRemove(ByVal value As String) As String
        Return cleanstg(value).Replace(",", "")
    End Function
    ''' <summary>True when the text holds the given character(s).</summary>
    Public Function CountFirstCharac(ByVal value As String, ByVal find As String) As Boolean
        Return InStr(value, find) > 0
    End Function
    ''' <summary>A list (the clipboard's formats) gives how many of its items equal the value;
    ''' a text gives 0 when it equals the value, as StrComp does.</summary>
    Public Function CompareVal(ByVal source As Object, ByVal value As String) As Integer
        If TypeOf source Is String() Then Return CType(source, String()).Count(Function(s) s = value)
        Return StrComp(cleanstg(source), value)
    End Function
    Public Function ConvertTostring(ByVal value As Object) As String
        Return cleanstg(value)
    End Function
    ''' <summary>A flag read from text: "", Nothing and text that is no flag or number give False.</summary>
    Public Function ConvertToBoolean(ByVal value As Object) As Boolean
        Dim s As String = cleanstg(value)
        Dim b As Boolean
        If Boolean.TryParse(s, b) Then Return b
        Return IsNumeric(s) AndAlso Val(s) <> 0
    End Function
    Public Function ConvertToDouble(ByVal value As Object) As Double
        Return Val(cleanstg(value).Replace(",", ""))
    End Function
    ''' <summary>A connection string as the server call takes it: its text.</summary>
    Public Function connectionToString(ByVal value As Object) As String
        Return cleanstg(value)
    End Function
    Public Sub ConsoleWrite(ByVal text As String)
        Console.WriteLine(text)
    End Sub
End Module
