Namespace Global.App
    Public NotInheritable Class HorizontalAlignmentSetter
        ''' <summary>
        ''' Both methods assign HorizontalAlignment late-bound. The value must be one that the
        ''' range's object model accepts, such as one of its alignment constants.
        ''' </summary>
        Public Shared Sub SetAlignment(range As Object, alignment As Object)
            range.HorizontalAlignment = alignment
        End Sub
        Public Shared Sub SetHorizontalAlignment(range As Object, alignment As Object)
            range.HorizontalAlignment = alignment
        End Sub
    End Class
End Namespace
