Namespace Global.App
    Public NotInheritable Class SheetAccessEnabler
        ''' <summary>
        ''' Sets Enabled on the target; False leaves it off until it is set back to True.
        ''' </summary>
        Public Shared Sub SetFlag(target As Object, value As Boolean)
            target.Enabled = value
        End Sub
    End Class
End Namespace
