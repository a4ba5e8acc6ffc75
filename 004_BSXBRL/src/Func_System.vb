''' <summary>Frm_Opacity.vb: the see-through overlay windows take the given opacity as the overlay ends.</summary>
Public NotInheritable Class Func_System
    Public Shared Sub CloseOpacity(ByVal level As Double)
        For Each f As Form In Application.OpenForms
            If TypeOf f Is Frm_Opacity Then f.Opacity = level
        Next
    End Sub
End Class
