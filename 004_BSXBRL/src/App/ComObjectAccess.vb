Namespace Global.App
    Public NotInheritable Class ComObjectAccess
        Public Shared Function GetProtection(sheet)
            Return sheet
        End Function
        Public Shared Function GetSheetObject(sheet)
            Return sheet
        End Function
        Public Shared Function Unwrap(sheet)
            Return sheet
        End Function
        Public Shared Function GetSheet(sheet)
            Return sheet
        End Function
        Public Shared Function GetTarget(sheet)
            Return sheet
        End Function
        Public Shared Function Invoke(sheet)
            Return sheet
        End Function
        Public Shared Function GetOwner(sheet)
            Return sheet
        End Function
        Public Shared Function GetWindow(sheet)
            Return sheet
        End Function
        Public Shared Function GetApplication(sheet)
            Return sheet
        End Function
        Public Shared Function GetName(sheet)
            Return sheet
        End Function
        Public Shared Function GetObject(sheet)
            Return sheet
        End Function
        Public Shared Function Access(sheet)
            Return sheet
        End Function
        Public Shared Function GetOptions(sheet)
            Return sheet
        End Function
        Public Shared Function Resolve(sheet)
            Return sheet
        End Function
        Public Shared Function GetActiveWindow(sheet)
            Return sheet
        End Function
        Public Shared Function GetRange(sheet)
            Return sheet
        End Function
    End Class
End Namespace
