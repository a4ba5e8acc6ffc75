Namespace Global.App
    Public NotInheritable Class MemberInvoker2
        Public Shared Function InvokeSheetMember(target, type, name, args, names, typeArgs, copyBack)
            ' Reads a property or calls a function late-bound and returns its value. copyBack
            ' works as in MemberInvoker.
            Return Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(target, type, name, args, names, typeArgs, copyBack)
        End Function
    End Class
End Namespace
