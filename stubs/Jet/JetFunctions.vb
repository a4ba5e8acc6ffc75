' Part of the stand-in for the Jet OLE DB provider: the Jet functions the suite's SQL calls that SQLite lacks,
' as SQLite functions (Val, one-argument IsNull as JetIsNull, UCase, Right as JetRight).
Imports Mono.Data.Sqlite

<SqliteFunction(Name:="Val", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class JetVal
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
        Return Microsoft.VisualBasic.Conversion.Val(Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture))
    End Function
End Class

<SqliteFunction(Name:="JetIsNull", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class JetIsNull
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return If(args(0) Is Nothing OrElse TypeOf args(0) Is DBNull, 1, 0)
    End Function
End Class

<SqliteFunction(Name:="UCase", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class JetUCase
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
        Return Convert.ToString(args(0)).ToUpperInvariant()
    End Function
End Class

<SqliteFunction(Name:="JetRight", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class JetRight
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
        Return Microsoft.VisualBasic.Strings.Right(Convert.ToString(args(0)), Convert.ToInt32(args(1)))
    End Function
End Class
