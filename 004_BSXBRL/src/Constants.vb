''' <summary>
''' Names the main window's calculation tree and menus read. The columns and the query are those
''' of the TrialData table the tree is built from (Code_Type is the column the tree's filter
''' names); message texts are not in the source and are empty.
''' </summary>
Partial Public NotInheritable Class Constants
    Public Const Code As String = "Code"
    Public Const CodeType As String = "Code_Type"
    Public Const CodeTitle As String = "CodeTitle"
    Public Const DisplayTitle As String = "DisplayTitle"
    Public Const Orderdisplay As String = "Orderdisplay"
    Public Const TrialData As String = "Select * from TrialData"
    Public Const DEMOMSG As String = ""
    Public Const CountryCanada As String = "Canada"
    Public Const ProductTypeCanada As String = "Canada"
End Class
