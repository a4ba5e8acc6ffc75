Namespace Global.App
    ''' <summary>
    ''' Reads Index from the event arguments and converts it to Integer.
    ''' </summary>
    Public NotInheritable Class TabIndexGetter
        Public Shared Function GetIndex(e) As Integer
            Return e.Index
        End Function
    End Class
End Namespace
