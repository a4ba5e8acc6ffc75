Namespace Global.App
    Public NotInheritable Class RowSizer
        ''' <summary>
        ''' SetSize and SetHeight both assign the header's Height, and pass the value on
        ''' unconverted.
        ''' </summary>
        Public Shared Sub SetSize(header, height)
            header.Height = height
        End Sub
        Public Shared Sub SetHeight(header, height)
            header.Height = height
        End Sub
    End Class
End Namespace
