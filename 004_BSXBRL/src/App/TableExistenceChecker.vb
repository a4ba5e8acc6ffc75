Namespace Global.App
    ''' <summary>
    ''' Contains, Check and HasTable are identical: each asks the collection's Contains whether a
    ''' table with the given name is present. Calling one before TableLookup or TableAccess lets a
    ''' caller tell a missing table apart.
    ''' </summary>
    Public NotInheritable Class TableExistenceChecker
        Public Shared Function Contains(tables, name) As Boolean
            Return tables.Contains(name)
        End Function
        Public Shared Function Check(tables, name) As Boolean
            Return tables.Contains(name)
        End Function
        Public Shared Function HasTable(tables, name) As Boolean
            Return tables.Contains(name)
        End Function
    End Class
End Namespace
