Imports System.Reflection
Imports System.Runtime.Serialization
Imports BSXBRL
Imports Xunit

''' <summary>Tuple fill (issue 32): the rules a filled cell is checked by.</summary>
Public Class FillTupleTests
    <Fact>
    Public Sub NumberListSplitsOnTheWholeSeparator()
        ' The form's own constructor stops on hidden values, so the rule is read from an unbuilt instance.
        Dim f As Object = FormatterServices.GetUninitializedObject(GetType(frm_FillTouple))
        Dim isNumericList As MethodInfo = GetType(frm_FillTouple).GetMethod("IsNumericList", BindingFlags.Instance Or BindingFlags.NonPublic)
        Assert.True(CBool(isNumericList.Invoke(f, {"1˃˃2,5"})))
        Assert.False(CBool(isNumericList.Invoke(f, {"1˃˃x"})))
    End Sub
End Class
