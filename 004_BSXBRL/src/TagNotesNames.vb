''' <summary>
''' Names frm_TagNotes reads and no file defined. Values the code shows are kept (the ")" that closes the company
''' connection string); table names stand for themselves.
''' </summary>
Public NotInheritable Class commonClass
    Public Const ConstFiles As String = ")"
End Class

''' <summary>The statements frm_TagNotes runs on a note's images and tables (IMAGES, TABLES, keyed by the node id).</summary>
Public NotInheritable Class bsxbrlfunctions
    Public Shared Function AppendStDeleteImages(ByVal id As Object) As String
        Return "DELETE FROM IMAGES WHERE ID = " & Val(id)
    End Function
    Public Shared Function AppendStDeleteTables(ByVal id As Object) As String
        Return "DELETE FROM TABLES WHERE ID = " & Val(id)
    End Function
    Public Const AppendStImagesDataset As String = "SELECT * FROM IMAGES"
    Public Const AppendStTablesDataset As String = "SELECT * FROM TABLES"
End Class

''' <summary>The company name frm_TagNotes shows; blank until a company sets it.</summary>
Public NotInheritable Class SignsOpt
    Public Shared CompanyName As String = ""
End Class

''' <summary>The fore colour of a notes node whose amounts are not yet checked (green marks a checked one).</summary>
Public NotInheritable Class ColorChanging
    Public Shared Function nonAuditedColor() As Color
        Return Color.Black
    End Function
End Class
