Namespace Global.App
    Public NotInheritable Class InteriorColorReader
        ''' <summary>
        ''' For Excel, Color packs red + green*256 + blue*65536, so pure red reads back as 255.
        ''' </summary>
        Public Shared Function GetValue(interior As Object) As Object
            Return interior.Color
        End Function
    End Class
End Namespace
