Namespace Global.App
    ''' <summary>Sets a control's RightToLeft, as the designers call it.</summary>
    Public Class RightToLeftHelper
        Public Shared Sub SetRightToLeft(ByVal ctrl As Control, ByVal value As RightToLeft)
            ctrl.RightToLeft = value
        End Sub
    End Class
End Namespace
