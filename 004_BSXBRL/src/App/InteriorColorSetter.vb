Namespace Global.App
    Public NotInheritable Class InteriorColorSetter
        ''' <summary>
        ''' ColorIndex selects an entry of the workbook palette rather than an RGB value.
        ''' </summary>
        Public Shared Sub SetColorIndex(interior As Object, index As Object)
            interior.ColorIndex = index
        End Sub
        ''' <summary>
        ''' Identical to SetColorIndex. It also sets the palette index, not an RGB color.
        ''' </summary>
        Public Shared Sub ApplyValue(interior As Object, index As Object)
            interior.ColorIndex = index
        End Sub
    End Class
End Namespace
