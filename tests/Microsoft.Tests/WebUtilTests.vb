Imports System.Windows.Forms
Imports Microsoft.Web.WebUtil
Imports Xunit

' The jobs of the library that can run here. ClsMain, the registration form and WebTextBox can't be built:
' their field initializers read hidden values (see the README).
<Collection("WinForms")>
Public Class WebUtilTests
    ''' <summary>Runs the test's clicks from a timer inside a modal loop, closes every message box it
    ''' meets and returns their texts.</summary>
    Private Shared Function WhileModal(ByVal act As Action, ByVal start As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim starter As New Timer With {.Interval = 100}
        Dim closer As New Timer With {.Interval = 100}
        AddHandler starter.Tick, Sub()
                                     starter.Stop()
                                     act()
                                 End Sub
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            seen.Add(f.Text & " " & CStr(f.GetType().GetField("msgbox_text", Global.System.Reflection.BindingFlags.NonPublic Or Global.System.Reflection.BindingFlags.Instance)?.GetValue(f)))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        starter.Start()
        closer.Start()
        start()
        closer.Dispose()
        starter.Dispose()
        Return seen
    End Function

    Private Shared Function Find(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function
    <Fact>
    Public Sub CalculatorAddsWhatIsTyped()
        Dim result As String = Nothing
        WhileModal(Sub()
                       Dim calc As Form = Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is frmCalculator)
                       Find(Of Button)(calc, "Digit5Button").PerformClick()
                       Find(Of Button)(calc, "cDot").PerformClick()
                       Find(Of Button)(calc, "Digit2Button").PerformClick()
                       Find(Of Button)(calc, "PercentButton").PerformClick() ' the "=" key
                   End Sub,
                   Sub() result = frmCalculator.dispalyCal("+"c, 10D))
        Assert.Equal(15.2D, CDec(result))

        ' From the keyboard Shift+8 is "*": with 6 shown, Shift+8, 3, Enter gives 18.
        WhileModal(Sub()
                       Dim calc As Form = Application.OpenForms.Cast(Of Form).First(Function(f) TypeOf f Is frmCalculator)
                       For Each k As Keys In {Keys.D8 Or Keys.Shift, Keys.D3, Keys.Enter}
                           GetType(Control).GetMethod("OnKeyDown", Global.System.Reflection.BindingFlags.NonPublic Or Global.System.Reflection.BindingFlags.Instance).Invoke(calc, {New KeyEventArgs(k)})
                       Next
                   End Sub,
                   Sub() result = frmCalculator.dispalyCal("="c, 6D))
        Assert.Equal(18D, CDec(result))
    End Sub
End Class
