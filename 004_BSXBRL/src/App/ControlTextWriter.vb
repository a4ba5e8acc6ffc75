Namespace Global.App
    Public NotInheritable Class ControlTextWriter
        ''' <summary>
        ''' Late-bound Text assignment; the value is converted at run time to the control's property
        ''' type.
        ''' </summary>
        Public Shared Sub SetText(control As Object, text As Object)
            control.Text = text
        End Sub
        ''' <summary>
        ''' Same assignment as SetText.
        ''' </summary>
        Public Shared Sub WriteText(control As Object, text As Object)
            control.Text = text
        End Sub
        ''' <summary>
        ''' Same assignment as SetText.
        ''' </summary>
        Public Shared Sub Apply(control As Object, text As Object)
            control.Text = text
        End Sub
    End Class
End Namespace
