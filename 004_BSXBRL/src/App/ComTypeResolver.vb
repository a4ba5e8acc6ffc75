Namespace Global.App
    Public NotInheritable Class ComTypeResolver
        ''' <summary>
        ''' Returns the COM type for the class id and creates no instance of it.
        ''' </summary>
        Public Shared Function GetTypeFromClsid(classId As Guid) As Type
            Return Type.GetTypeFromCLSID(classId)
        End Function
    End Class
End Namespace
