Namespace Global.App
    Public NotInheritable Class RowVisibilitySetter
        ''' <summary>
        ''' SetVisible and Apply both assign IsVisible on the header, so callers get the same result
        ''' from either.
        ''' </summary>
        Public Shared Sub SetVisible(header, value)
            header.IsVisible = value
        End Sub
        Public Shared Sub Apply(header, value)
            header.IsVisible = value
        End Sub
    End Class
End Namespace
