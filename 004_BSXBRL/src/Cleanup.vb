''' <summary>
''' Lets go of a form or an outside object when the user leaves it.
''' </summary>
Module Cleanup
    Public Sub RtnDestroyHandle(ByVal frm As Form)
        frm.Close()
    End Sub

    Public Sub ResourceControl(ByVal frm As Form)
        frm.Close()
    End Sub

    Public Sub ReleaseCom(ByVal obj As Object)
        If obj IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(obj) Then
            Runtime.InteropServices.Marshal.ReleaseComObject(obj)
        End If
    End Sub
End Module
