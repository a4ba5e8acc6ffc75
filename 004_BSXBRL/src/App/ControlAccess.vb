Namespace Global.App
    Public NotInheritable Class ControlAccess
        ''' <summary>
        ''' Returns list.Items by late binding, so it works on any object with an Items member.
        ''' </summary>
        Public Shared Function GetItems(list)
            Return list.Items
        End Function
    End Class
End Namespace
