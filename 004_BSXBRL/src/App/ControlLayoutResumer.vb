Namespace Global.App
    Public NotInheritable Class ControlLayoutResumer
        Public Shared Sub Apply(control, performLayout)
            ' Resumes layout. When performLayout is True it also applies pending layout at once;
            ' when False it only lowers the suspend count and leaves pending layout for the next
            ' trigger.
            control.ResumeLayout(CBool(performLayout))
        End Sub
        ''' <summary>
        ''' ResumeLayout, ApplyToForm and ResumeFormLayout make the same call.
        ''' </summary>
        Public Shared Sub ResumeLayout(control, performLayout)
            control.ResumeLayout(CBool(performLayout))
        End Sub
        Public Shared Sub ApplyToForm(control, performLayout)
            control.ResumeLayout(CBool(performLayout))
        End Sub
        Public Shared Sub ResumeFormLayout(control, performLayout)
            control.ResumeLayout(CBool(performLayout))
        End Sub
    End Class
End Namespace
