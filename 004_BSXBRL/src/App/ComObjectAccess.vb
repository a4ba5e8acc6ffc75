Namespace Global.App
    Public NotInheritable Class ComObjectAccess
        ''' <summary>
        ''' Returns the argument unchanged. No cast, copy or COM call happens, so the caller gets
        ''' back the same reference it passed, including Nothing.
        ''' </summary>
        Public Shared Function GetSheetObject(sheet)
            Return sheet
        End Function
        ''' <summary>
        ''' Unwrap and each of the methods below behave exactly like GetSheetObject, and none of
        ''' them touches the object.
        ''' </summary>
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
        Public Shared Function GetObject(sheet)
            Return sheet
        End Function
        Public Shared Function Access(sheet)
            Return sheet
        End Function
        Public Shared Function Resolve(sheet)
            Return sheet
        End Function
    End Class
End Namespace
