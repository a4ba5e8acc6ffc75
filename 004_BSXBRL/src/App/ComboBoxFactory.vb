Namespace Global.App
    Public NotInheritable Class ComboBoxFactory
        ''' <summary>
        ''' Returns a new ComboBox with default settings that is not yet added to any form's
        ''' controls.
        ''' </summary>
        Public Shared Function CreateComboBox() As ComboBox
            Return New ComboBox()
        End Function
    End Class
End Namespace
