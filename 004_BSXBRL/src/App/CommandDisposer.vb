Namespace Global.App
    Public NotInheritable Class CommandDisposer
        ''' <summary>
        ''' Calls Dispose() with no Nothing check, so a Nothing argument throws
        ''' NullReferenceException; ComponentCleaner.DisposeUtil handles that case.
        ''' </summary>
        Public Shared Sub Release(o)
            o.Dispose()
        End Sub
        ''' <summary>
        ''' Whatever their names, the five other methods all make this same Dispose call.
        ''' </summary>
        Public Shared Sub DisposeObject(o)
            o.Dispose()
        End Sub
        Public Shared Sub DisposeForm(o)
            o.Dispose()
        End Sub
        Public Shared Sub Dispose(o)
            o.Dispose()
        End Sub
        Public Shared Sub Close(o)
            o.Dispose()
        End Sub
        Public Shared Sub DisposeItem(o)
            o.Dispose()
        End Sub
    End Class
End Namespace
