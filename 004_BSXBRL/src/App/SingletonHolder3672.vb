Namespace Global.App
    Public NotInheritable Class SingletonHolder3672
        Public Shared Function GetSelection(worksheet As Object) As Object
            Return worksheet.SelectionRange
        End Function
        Public Shared Function abgp(worksheet As Object) As Object
            Return worksheet.SelectionRange
        End Function
        Public Shared Function GetEndPosition(worksheet As Object) As Object
            Return worksheet.SelectionRange.EndPos
        End Function
    End Class
End Namespace
