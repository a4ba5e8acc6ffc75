Namespace Global.App
    Public NotInheritable Class MemberInvoker
        Public Shared Function CallMember(target, type, name, args, names, typeArgs, copyBack, ignoreReturn)
            ' copyBack flags which arguments are written back as ByRef, and ignoreReturn discards
            ' the member's result.
            Return Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateCall(target, type, name, args, names, typeArgs, copyBack, ignoreReturn)
        End Function
    End Class
End Namespace
