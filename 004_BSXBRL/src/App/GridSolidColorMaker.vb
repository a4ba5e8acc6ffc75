' Turns a drawing colour into the grid's own colour type, found among the loaded assemblies.
Namespace Global.App
    Public NotInheritable Class GridSolidColorMaker
        Public Shared Function ToSolidColor(color As Color) As Object
            Dim solidType = AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType("unvell.ReoGrid.Graphics.SolidColor")).First(Function(t) t IsNot Nothing)
            Return Activator.CreateInstance(solidType, CInt(color.A), CInt(color.R), CInt(color.G), CInt(color.B))
        End Function
        Public Shared Function FromColor(color As Color) As Object
            Return ToSolidColor(color)
        End Function
    End Class
End Namespace
