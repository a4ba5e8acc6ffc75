Namespace Global.App
    ''' <summary>
    ''' Returns the collection's entry for the name as an untyped Object.
    ''' </summary>
    Public NotInheritable Class TableLookup
        Public Shared Function GetTable(tables, name)
            Return tables(name)
        End Function
    End Class
End Namespace
