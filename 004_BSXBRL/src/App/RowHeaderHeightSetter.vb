Namespace Global.App
    Public NotInheritable Class RowHeaderHeightSetter
        ''' <summary>
        ''' SetSize and SetHeight both assign height to Height without converting it here.
        ''' </summary>
        Public Shared Sub SetSize(header As Object, height As Object)
            header.Height = height
        End Sub
        Public Shared Sub SetHeight(header As Object, height As Object)
            header.Height = height
        End Sub
    End Class
End Namespace
