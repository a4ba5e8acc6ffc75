Namespace Global.App
    ''' <summary>
    ''' Returns the path of a system special folder, or an empty string when that folder doesn't
    ''' exist.
    ''' </summary>
    Public NotInheritable Class SpecialFolderResolver
        Public Shared Function GetFolderPath(folder As Environment.SpecialFolder) As String
            Return Environment.GetFolderPath(folder)
        End Function
    End Class
End Namespace
