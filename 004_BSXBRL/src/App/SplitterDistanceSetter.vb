Namespace Global.App
    ''' <summary>
    ''' SetDistance and Apply both assign the splitter distance. The Object value is converted to
    ''' the property's type at run time, so non-numeric input fails at that point.
    ''' </summary>
    Public NotInheritable Class SplitterDistanceSetter
        Public Shared Sub SetDistance(splitContainer As Object, distance As Object)
            splitContainer.SplitterDistance = distance
        End Sub
        Public Shared Sub Apply(splitContainer As Object, distance As Object)
            splitContainer.SplitterDistance = distance
        End Sub
    End Class
End Namespace
