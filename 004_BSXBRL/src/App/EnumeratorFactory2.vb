Namespace Global.App
    Public NotInheritable Class EnumeratorFactory2
        ''' <summary>
        ''' Calls the collection's GetEnumerator late-bound and returns it as IEnumerator.
        ''' </summary>
        Public Shared Function Create(items) As IEnumerator
            Return items.GetEnumerator()
        End Function
    End Class
End Namespace
