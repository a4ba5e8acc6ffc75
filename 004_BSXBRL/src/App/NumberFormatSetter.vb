Namespace Global.App
    Public NotInheritable Class NumberFormatSetter
        ''' <summary>
        ''' ApplyFormat, SetNumberFormat, SetFormat and Apply all assign the range's NumberFormat by
        ''' late binding. They differ only in name.
        ''' </summary>
        Public Shared Sub ApplyFormat(range As Object, format As Object)
            range.NumberFormat = format
        End Sub
        Public Shared Sub SetNumberFormat(range As Object, format As Object)
            range.NumberFormat = format
        End Sub
        Public Shared Sub SetFormat(range As Object, format As Object)
            range.NumberFormat = format
        End Sub
        Public Shared Sub Apply(range As Object, format As Object)
            range.NumberFormat = format
        End Sub
        Public Shared Sub SetText(range As Object, text As Object)
            ' SetText differs from the others: it writes the range's Value, not its format.
            range.Value = text
        End Sub
    End Class
End Namespace
