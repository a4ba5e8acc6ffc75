Namespace Global.App
    Public NotInheritable Class EmptyBackColorProvider
        ''' <summary>
        ''' Returns Color.Empty, the colour whose IsEmpty is True, not black.
        ''' </summary>
        Public Shared Function GetValue() As Color
            Return Color.Empty
        End Function
    End Class
End Namespace
