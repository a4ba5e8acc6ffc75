Namespace Global.App
    Public NotInheritable Class LateIndexSetter
        ''' <summary>
        ''' Every method here funnels into this call. In args, the indices come first and the value
        ''' to store is the last element.
        ''' </summary>
        Public Shared Sub InvokeSet(target, args, names, optimisticSet, rValueBase)
            ' optimisticSet and rValueBase have the same meaning as in LateComplexSetter.
            Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateIndexSetComplex(target, args, names, optimisticSet, rValueBase)
        End Sub
        ''' <summary>
        ''' SetIndex, SetItem and Invoke are pass-throughs to InvokeSet with identical arguments.
        ''' </summary>
        Public Shared Sub SetIndex(target, args, names, optimisticSet, rValueBase)
            InvokeSet(target, args, names, optimisticSet, rValueBase)
        End Sub
        Public Shared Sub SetItem(target, args, names, optimisticSet, rValueBase)
            InvokeSet(target, args, names, optimisticSet, rValueBase)
        End Sub
        Public Shared Sub Invoke(target, args, names, optimisticSet, rValueBase)
            InvokeSet(target, args, names, optimisticSet, rValueBase)
        End Sub
    End Class
End Namespace
