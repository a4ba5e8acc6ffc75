''' <summary>Cuts a run of characters out of a text.</summary>
Public NotInheritable Class SubstringCutter
    Public Shared Function Remove(ByVal text As String, ByVal start As Integer, ByVal count As Integer) As String
        Return text.Remove(start, count)
    End Function
End Class
