Namespace Global.App
    Public NotInheritable Class ListIndexer
        ''' <summary>
        ''' For an ArrayList, Add returns the new element's index, so the first added item returns
        ''' 0.
        ''' </summary>
        Public Shared Function Add(list, item)
            Return list.Add(item)
        End Function
        ''' <summary>
        ''' Same as Add.
        ''' </summary>
        Public Shared Function AddItem(list, item)
            Return list.Add(item)
        End Function
        ''' <summary>
        ''' Returns -1 when absent.
        ''' </summary>
        Public Shared Function IndexOf(list, item) As Integer
            Return list.IndexOf(item)
        End Function
    End Class
End Namespace
