' Checks whether a text's second line equals the xbrl DOCTYPE marker, returning 0 if so and 1
' otherwise; Option Compare Text makes that match case-insensitive.
Option Compare Text

Partial Public Class frm_GenerateXmlNewCi
    Inherits Form


    Private Function ParseFirstFieldFlag(ByVal p_ID As String) As Integer
        Dim iVal As String
        ' Removing carriage returns lets CRLF text split on line feeds alone, so no trailing CR
        ' spoils the match.
        iVal = Replace(p_ID, Chr(13), "")
        Dim separators As Char() = {vbLf}
        Dim lines() As String = iVal.Split(separators)
        ' Input with no line feed has no second line and yields 1.
        If lines.Length > 1 Then
            If Trim(lines(1)) = "<!DOCTYPE xbrl SYSTEM" Then

                ParseFirstFieldFlag = 0
            Else
                ParseFirstFieldFlag = 1
            End If
        Else
            ParseFirstFieldFlag = 1
        End If

    End Function

End Class
