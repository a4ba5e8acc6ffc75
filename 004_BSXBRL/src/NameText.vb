Module NameText
    ''' <summary>
    ''' The name with its spaces turned into underscores (a list item's text when given one).
    ''' </summary>
    Public Function ReplSpcToUndScr(ByVal value As Object) As String
        If TypeOf value Is ListViewItem.ListViewSubItem Then value = DirectCast(value, ListViewItem.ListViewSubItem).Text
        Return Replace(CStr(value), " ", "_")
    End Function

    ''' <summary>
    ''' True when the item type, without its namespace prefix, is the given type (case ignored).
    ''' </summary>
    Public Function removeBSPrefixForItemTypeCompare(ByVal itemType As String, ByVal typeName As String) As Boolean
        Return String.Compare(Mid(itemType, InStrRev(itemType, ":") + 1), typeName, True) = 0
    End Function
End Module
