Namespace Global.App
    Public NotInheritable Class SingletonHolder1483
        Public Shared Function GetForeColor(e As DrawItemEventArgs) As Color
            Return e.ForeColor
        End Function
    End Class
End Namespace
