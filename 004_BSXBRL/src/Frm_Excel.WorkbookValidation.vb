' Returns 1 when the second line-feed-separated line of the input contains "Validations ###",
' otherwise 0.
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    Private Function WorkBookValidationCount(ByVal WBType As String) As Integer

        Dim arr As String() = WBType.Split(New String() {vbLf}, StringSplitOptions.None)

        ' Input without a line feed splits into one element and so returns 0.
        If arr.Length > 1 Then
            If InStr(arr(1), "Validations ###") <> 0 Then
                Return 1
            End If
        End If

        Return 0

    End Function

End Class
