Namespace Global.App
    Public NotInheritable Class DrawItemColorReader
        ''' <summary>
        ''' Returns the item's text colour, which DrawItemEventArgs sets by selection state.
        ''' </summary>
        Public Shared Function GetForeColor(e As DrawItemEventArgs) As Color
            Return e.ForeColor
        End Function
    End Class
End Namespace
