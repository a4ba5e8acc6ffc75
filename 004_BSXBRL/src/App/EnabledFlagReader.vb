Namespace Global.App
    ''' <summary>
    ''' Every one of the eight methods returns the target's Enabled property, read late-bound and
    ''' converted to Boolean. None reads any other member, whatever the method name suggests.
    ''' GetSheetFlag, IsProtected and isWorkSheetProtect therefore give the same answer as
    ''' IsEnabled. A target with no Enabled member fails at run time.
    ''' </summary>
    Public NotInheritable Class EnabledFlagReader
        Public Shared Function GetSheetFlag(target As Object) As Boolean
            Return target.Enabled
        End Function
        Public Shared Function GetFlag(target As Object) As Boolean
            Return target.Enabled
        End Function
        Public Shared Function IsEnabled(target As Object) As Boolean
            Return target.Enabled
        End Function
        Public Shared Function IsSet(target As Object) As Boolean
            Return target.Enabled
        End Function
        Public Shared Function IsProtected(target As Object) As Boolean
            Return target.Enabled
        End Function
        Public Shared Function Invoke(target As Object) As Boolean
            Return target.Enabled
        End Function
        Public Shared Function isWorkSheetProtect(target As Object) As Boolean
            Return target.Enabled
        End Function
        Public Shared Function IsFlagged(target As Object) As Boolean
            Return target.Enabled
        End Function
    End Class
End Namespace
