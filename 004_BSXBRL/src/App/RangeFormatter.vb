Namespace Global.App
    Public NotInheritable Class RangeFormatter
        ''' <summary>
        ''' Calls Activate on the range. Run below calls Select, which is a different member.
        ''' </summary>
        Public Shared Sub ActivateRange(range As Object)
            range.Activate()
        End Sub
        Public Shared Sub SetBold(range As Object)
            ' Sets Bold to True on the range's Font. None of these methods sets it back to False.
            range.Font.Bold = True
        End Sub
        Public Shared Sub Run(range As Object)
            range.Select()
        End Sub
    End Class
End Namespace
