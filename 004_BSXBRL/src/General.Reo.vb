Imports unvell.ReoGrid

''' <summary>ReoGridForm's element and text helpers.</summary>
Partial Public Module General
    ''' <summary>The chosen item of a "code - name" text: the part before " - ", trimmed.</summary>
    Public Function Get_SelectedItem_Extract(ByVal item As Object) As String
        Dim s As String = Convert.ToString(item)
        Dim i As Integer = s.IndexOf(" - ")
        Return If(i >= 0, s.Substring(0, i), s).Trim()
    End Function

    ''' <summary>The text a cell holds.</summary>
    Public Function Get_Value_by_Element(ByVal c As Cell) As String
        Return Convert.ToString(c.Data)
    End Function

    ''' <summary>The text with everything but letters, digits and blanks left out.</summary>
    Public Function Special_Characters(ByVal text As String) As String
        Return New String(Convert.ToString(text).Where(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = " "c).ToArray())
    End Function

    ''' <summary>The elements a cell stands for: its row's element and its column's element.</summary>
    Public Function Get_Elements_Reo(ByVal c As Cell) As List(Of ElementNode)
        Dim list As New List(Of ElementNode)
        For Each t As Object In {c.Worksheet.Cells(c.Row, 0).Tag, c.Worksheet.Cells(0, c.Column).Tag}
            If TypeOf t Is ElementNode Then list.Add(CType(t, ElementNode))
        Next
        Return list
    End Function

    ''' <summary>The element of the list whose name (or label) is the given one; Nothing when none.</summary>
    Public Function Search_Element_Reo(ByVal elements As List(Of ElementNode), ByVal name As String) As ElementNode
        Return elements.FirstOrDefault(Function(el) el.ElementName = name OrElse el.LabelName = name)
    End Function
End Module
