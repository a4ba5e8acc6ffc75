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

    <Fact>
    Public Sub TypedTableSaveThatFailsShowsTheErrorAndLeavesTheSaveFlagUnset()
        ' An unbuilt instance has no sheet and no server, so the save fails.
        Dim f As Object = FormatterServices.GetUninitializedObject(GetType(Frm_FillTypedTable))
        GetType(Frm_FillTypedTable).GetField("_reportType", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, "")
        Dim saveFlag As FieldInfo = GetType(Frm_FillTypedTable).Assembly.GetType("App.AppSettings").GetField("SaveFlag")
        saveFlag.SetValue(Nothing, False)
        Using closer As New DialogCloser()
            GetType(Frm_FillTypedTable).GetMethod("SaveTypedTable", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
            Assert.Single(closer.Closed)
        End Using
        Assert.False(CBool(saveFlag.GetValue(Nothing)))
    End Sub
End Class
