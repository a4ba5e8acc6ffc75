''' <summary>
''' The element and option table Frm_Excel hands in. Declared in Frm_ConditionalTags.2.vb, which is not
''' in the build yet; this piece goes when that file comes in.
''' </summary>
Partial Public Class Frm_ConditionalTags
    Public Sub SendOption(ByVal ElementName As String, ByVal dt As DataTable)
        _elementName = ElementName
        _optionsTable = dt
    End Sub
End Class
