Namespace Global.App
    Public NotInheritable Class ColumnHeaderWidthSetter
        Public Shared Sub SetWidth(header, width)
            ' Sets Width on the header object passed in.
            header.Width = width
        End Sub
    End Class
End Namespace
