Namespace Global.App
    Public NotInheritable Class LateMemberSetter
        ''' <summary>
        ''' A plain late-bound set. The last element of args is the value, and type is used when
        ''' target is Nothing to reach a shared member.
        ''' </summary>
        Public Shared Sub SetMember(target, type, name, args, names, typeArgs)
            Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateSet(target, type, name, args, names, typeArgs)
        End Sub
        ''' <summary>
        ''' Alias for SetMember.
        ''' </summary>
        Public Shared Sub SetProperty(target, type, name, args, names, typeArgs)
            SetMember(target, type, name, args, names, typeArgs)
        End Sub
    End Class
End Namespace
