Namespace Global.App
    Public NotInheritable Class RangeLockSetter
        ''' <summary>
        ''' Assigns the flag to Locked: True locks the range and False unlocks it.
        ''' </summary>
        Public Shared Sub Apply(range As Object, locked As Boolean)
            range.Locked = locked
        End Sub
    End Class
End Namespace
