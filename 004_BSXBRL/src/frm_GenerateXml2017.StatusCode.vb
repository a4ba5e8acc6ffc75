' Returns a status code from a dash-separated date string: 1 when its first two parts read month
' 03 and year 2018, else 0.
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.BAL
Imports WebControlCS
Imports HtmlEditorControl
Imports System.IO.Path
Imports BSXBRL.CustomClass
Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    Private Function ReadStatusCode(ByVal Dates As String) As Integer
        Dim data As String = Dates

        Dim charToSplitBy As Char() = New Char(0) {}
        charToSplitBy(0) = "-"c
        Dim parts As String() = data.Split(charToSplitBy)
        ' Fewer than three parts, such as "03-2018", returns 0.
        If parts.Length > 2 Then
            ' For "03-2018-31" this returns 1; a first part shorter than two characters makes
            ' Substring throw.
            If parts(0).Substring(0, 2) = "03" And parts(1) = "2018" Then
                Return 1
            End If
        End If
        Return 0
    End Function

End Class
