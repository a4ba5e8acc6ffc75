Namespace Global.App
    Public NotInheritable Class ControlHeight
        Public Shared Function GetHeight(control) As Integer
            ' Returns Height converted to Integer.
            Return control.Height
        End Function
        Public Shared Function GetScale(control) As Double
            ' Divides Height by Width as Double, so 50/200 gives 0.25; a zero width gives
            ' Infinity, or NaN when the height is also zero.
            Return control.Height / control.Width
        End Function
    End Class
End Namespace
