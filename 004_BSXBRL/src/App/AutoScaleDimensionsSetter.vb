Namespace Global.App
    Public NotInheritable Class AutoScaleDimensionsSetter
        Public Shared Sub Apply(form, size)
            ' Apply and SetAutoScaleDimensions both set the size basis (font or DPI) that the form
            ' scales against.
            form.AutoScaleDimensions = size
        End Sub
        Public Shared Sub SetAutoScaleDimensions(form, size)
            form.AutoScaleDimensions = size
        End Sub
    End Class
End Namespace
