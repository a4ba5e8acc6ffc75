Namespace Global.App
    ''' <summary>
    ''' Getters for cell and collection members; each call looks up its member on the object it is
    ''' given at run time.
    ''' </summary>
    Public NotInheritable Class RowIndexer
        ''' <summary>
        ''' CInt rounds halves to even (2.5 gives 2, 3.5 gives 4), and Nothing gives 0.
        ''' </summary>
        Public Shared Function ToInt32(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function GetIndex(cell) As Integer
            Return cell.RowIndex
        End Function
        ''' <summary>
        ''' Converts the same way as ToInt32.
        ''' </summary>
        Public Shared Function ToIndex(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function GetColumnIndex(cell) As Integer
            Return cell.ColumnIndex
        End Function
        Public Shared Function GetLevel(cell) As Integer
            Return cell.Level
        End Function
        Public Shared Function GetCount(items) As Integer
            Return items.Count
        End Function
    End Class
End Namespace
