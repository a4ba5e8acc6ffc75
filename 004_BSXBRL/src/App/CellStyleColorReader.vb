Namespace Global.App
    Public NotInheritable Class CellStyleColorReader
        ''' <summary>
        ''' GetBackColor and GetColor both return BackColor.
        ''' </summary>
        Public Shared Function GetBackColor(style As Object) As Object
            Return style.BackColor
        End Function
        ''' <summary>
        ''' Reads TextColor, so the passed style must expose that member or the late-bound call
        ''' fails at run time.
        ''' </summary>
        Public Shared Function GetTextColor(style As Object) As Object
            Return style.TextColor
        End Function
        Public Shared Function GetColor(style As Object) As Object
            Return style.BackColor
        End Function
    End Class
End Namespace
