Namespace Global.App
    Public NotInheritable Class ByRefSetter
        ''' <summary>
        ''' ByRef lets the caller's own variable receive value, not a local copy.
        ''' </summary>
        Public Shared Sub SetValue(ByRef target, value)
            target = value
        End Sub
        ''' <summary>
        ''' Identical to SetValue; both overwrite the caller's variable.
        ''' </summary>
        Public Shared Sub Assign(ByRef target, value)
            target = value
        End Sub
    End Class
End Namespace
