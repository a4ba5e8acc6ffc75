Namespace Global.App
    Public NotInheritable Class LateComplexSetter
        ''' <summary>
        ''' This is the runtime behind a late-bound property or field assignment. The new value is
        ''' the last element of args.
        ''' </summary>
        Public Shared Sub SetMember(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
            ' optimisticSet makes an unsettable target a silent no-op. rValueBase marks the target
            ' as a copied value, so setting a member of a value type throws.
            Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateSetComplex(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
        End Sub
        ''' <summary>
        ''' Invoke, InvokeMember and InvokeSet all forward unchanged to SetMember.
        ''' </summary>
        Public Shared Sub Invoke(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
            SetMember(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
        End Sub
        Public Shared Sub InvokeMember(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
            SetMember(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
        End Sub
        Public Shared Sub InvokeSet(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
            SetMember(target, type, name, args, names, typeArgs, optimisticSet, rValueBase)
        End Sub
    End Class
End Namespace
