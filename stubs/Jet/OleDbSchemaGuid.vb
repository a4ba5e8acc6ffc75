' Stand-in for System.Data.OleDb.OleDbSchemaGuid: the one schema the suite asks for.
Public NotInheritable Class OleDbSchemaGuid
    Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
End Class
