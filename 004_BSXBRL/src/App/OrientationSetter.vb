Namespace Global.App
    Public NotInheritable Class OrientationSetter
        Public Shared Sub Apply(split, orientation)
            ' Sets the splitter's Orientation through late binding.
            split.Orientation = orientation
        End Sub
    End Class
End Namespace
