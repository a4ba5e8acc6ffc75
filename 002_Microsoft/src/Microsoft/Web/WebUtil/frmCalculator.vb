' Shows one shared modal calculator window and returns its result as a string. dispalyCal creates
' the form once, seeds the display with a value and optionally a pending operator, then blocks in
' ShowDialog. Keys and buttons both send digits to PressKey and operators to Calculate. Calculate
' folds the display into the running total p using the operator chosen on the previous press, and
' it stores each result in the shared calValue that dispalyCal returns.
Namespace Microsoft.Web.WebUtil
Partial Public Class frmCalculator

    Dim optField As Boolean
    ''' <summary>
    ''' This is the operator waiting for its right operand. Because it is Shared, a dispalyCal call
    ''' with value 0 keeps whatever the last use left here.
    ''' </summary>
    Shared opCode As String
    ''' <summary>
    ''' True when the next digit must replace the display rather than append to it.
    ''' </summary>
    Dim optFirst As Boolean
    ''' <summary>
    ''' This is the result that dispalyCal hands back; each Calculate and the Escape key set it.
    ''' </summary>
    Shared calValue As String
    ''' <summary>
    ''' p is the running total; q is the value at load, kept so that Escape can give it back.
    ''' </summary>
    Dim p, q As Decimal

    ''' <summary>
    ''' One form instance is reused by every dispalyCal call.
    ''' </summary>
    Shared Def_frmCal As frmCalculator
    ''' <summary>
    ''' When True, = keeps the window open instead of closing it.
    ''' </summary>
    Shared optProcess As Boolean = False

    Sub New()
        MyBase.New()

        optFirst = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        AddHandler Digit7Button.Click, AddressOf Button_Click
        AddHandler Digit8Button.Click, AddressOf Button_Click
        AddHandler Digit9Button.Click, AddressOf Button_Click
        AddHandler cDiv.Click, AddressOf Button_Click
        AddHandler cMul.Click, AddressOf Button_Click
        AddHandler Digit5Button.Click, AddressOf Button_Click
        AddHandler Digit6Button.Click, AddressOf Button_Click
        AddHandler Digit4Button.Click, AddressOf Button_Click
        AddHandler Digit1Button.Click, AddressOf Button_Click
        AddHandler cSub.Click, AddressOf Button_Click
        AddHandler Digit2Button.Click, AddressOf Button_Click
        AddHandler Digit3Button.Click, AddressOf Button_Click
        AddHandler cDot.Click, AddressOf Button_Click
        AddHandler cPlus.Click, AddressOf Button_Click
        AddHandler Digit0Button.Click, AddressOf Button_Click
        AddHandler PercentButton.Click, AddressOf Button_Click
    End Sub

    ''' <summary>
    ''' Example: dispalyCal("+"c, 10) sets opCode to "+" and shows 10; typing 5 and pressing =
    ''' computes 10 + 5 and returns "15". When value is 0, msg is ignored.
    ''' </summary>
    Public Shared Function dispalyCal(ByVal msg As Char, Optional ByVal value As Decimal = 0, Optional ByVal withoutField As Boolean = False) As String
        optProcess = withoutField
        If value <> 0 Then
            opCode = msg
        End If

        If Def_frmCal Is Nothing Then
            Def_frmCal = New frmCalculator
        End If

        Def_frmCal.WindowState = FormWindowState.Normal
        Def_frmCal.TopMost = True
        Def_frmCal.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Def_frmCal.StartPosition = FormStartPosition.CenterScreen
        Def_frmCal.txtData.Text = CStr(value)
        Def_frmCal.ShowDialog()

        Return calValue
    End Function

    Private Sub frmCalculator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Val reads the leading number of the display, so text that is not numeric gives 0 rather
        ' than an error.
        p = CDec(Val(txtData.Text))
        q = p
    End Sub

    Private Sub frmCalculator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.D7 OrElse e.KeyCode = Keys.NumPad7 Then
            PressKey(Chr(55))
        ElseIf (e.KeyCode = Keys.D8 AndAlso Not e.Shift) OrElse e.KeyCode = Keys.NumPad8 Then
            PressKey(Chr(56))
        ElseIf e.KeyCode = Keys.D9 OrElse e.KeyCode = Keys.NumPad9 Then
            PressKey(Chr(57))
        ElseIf e.KeyCode = Keys.D4 OrElse e.KeyCode = Keys.NumPad4 Then
            PressKey(Chr(52))
        ElseIf e.KeyCode = Keys.D5 OrElse e.KeyCode = Keys.NumPad5 Then
            PressKey(Chr(53))
        ElseIf e.KeyCode = Keys.D6 OrElse e.KeyCode = Keys.NumPad6 Then
            PressKey(Chr(54))
        ElseIf e.KeyCode = Keys.D1 OrElse e.KeyCode = Keys.NumPad1 Then
            PressKey(Chr(49))
        ElseIf e.KeyCode = Keys.D2 OrElse e.KeyCode = Keys.NumPad2 Then
            PressKey(Chr(50))
        ElseIf e.KeyCode = Keys.D3 OrElse e.KeyCode = Keys.NumPad3 Then
            PressKey(Chr(51))
        ElseIf e.KeyCode = Keys.D0 OrElse e.KeyCode = Keys.NumPad0 Then
            PressKey(Chr(48))
        ElseIf e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Then
            PressKey(Chr(46))
        ElseIf e.KeyCode = Keys.Escape Then
            ' Cancels by returning the value loaded at start, discarding any results computed
            ' since.
            calValue = CStr(q)
            Me.Text = "Calculator.txt.Value"
            Me.Close()
        ElseIf e.KeyCode = Keys.Add OrElse (e.KeyCode = Keys.Insert OrElse (e.Shift AndAlso e.KeyCode = Keys.Oemplus)) Then
            optField = True
            Calculate(p, CDec(Val(txtData.Text)), Chr(43))
            ' Calculate writes the result into the display, but it is replaced by 0 here so the
            ' next number starts fresh; the total stays in p.
            txtData.Text = "0"
            optFirst = True
        ElseIf e.KeyCode = Keys.Subtract OrElse (e.KeyCode = Keys.OemMinus OrElse e.KeyCode = Keys.Delete) Then
            optField = True
            Calculate(p, CDec(Val(txtData.Text)), Chr(45))
            txtData.Text = "0"
            optFirst = True
        ElseIf e.KeyCode = Keys.Multiply OrElse (e.KeyCode = Keys.End OrElse (e.Shift AndAlso e.KeyCode = Keys.D8)) Then
            optField = True
            Calculate(p, CDec(Val(txtData.Text)), Chr(42))
            txtData.Text = "0"
            optFirst = True
        ElseIf e.KeyCode = Keys.Divide OrElse e.KeyCode = Keys.OemQuestion Then
            optField = True
            Calculate(p, CDec(Val(txtData.Text)), Chr(47))
            txtData.Text = "0"
            optFirst = True
        ElseIf e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Oemplus Then
            Calculate(p, CDec(Val(txtData.Text)), Chr(61))
            If optProcess = False Then
                Me.Close()
            End If
        ElseIf e.KeyCode = Keys.Back Then
            ' Trims one character while the display still reads as nonzero: "12" becomes "1", but
            ' "1" or "0." resets to 0 and starts a new number.
            If Len(txtData.Text) > 1 Then
                If Val(txtData.Text) <> 0 Then
                    txtData.Text = Strings.Left(txtData.Text, Len(txtData.Text) - 1)
                    Exit Sub
                End If
            End If
            optFirst = True
            txtData.Text = "0"
        End If
    End Sub

    ''' <summary>The buttons act as their keys: digits and "." type, an operator or "=" calculates.</summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button caption chooses the action, so changing a caption changes what the button
        ' does.
        Dim key As String = CType(sender, Button).Text
        Select Case key
            Case "+", "-", "*", "/"
                optField = True
                Calculate(p, CDec(Val(txtData.Text)), CChar(key))
                txtData.Text = "0"
                optFirst = True
            Case "="
                Calculate(p, CDec(Val(txtData.Text)), "="c)
                If optProcess = False Then
                    Me.Close()
                End If
            Case Else
                ' Digits, "." and any other caption go to PressKey as their first character.
                PressKey(CChar(key))
        End Select
    End Sub

    ''' <summary>Types a digit or "." into the display; the first key after an operator starts a new number.</summary>
    Private Sub PressKey(ByVal key As Char)
        If optFirst Then
            ' A leading "." becomes "0." so the display always starts with a digit.
            txtData.Text = If(key = "."c, "0.", CStr(key))
            optFirst = False
        ElseIf key <> "."c OrElse InStr(txtData.Text, ".") = 0 Then
            txtData.Text &= key
        End If
    End Sub

    ''' <summary>
    ''' Applies the pending operator (opCode) to the running value a and the display b, keeps the
    ''' result in p, shows it and returns it through calValue; op becomes the pending operator.
    ''' </summary>
    Private Sub Calculate(ByVal a As Decimal, ByVal b As Decimal, ByVal op As Char)
        ' The operator chosen on the previous press is applied now, so 2 + 3 * computes 5 when *
        ' is pressed.
        Select Case opCode
            Case "+"
                p = a + b
            Case "-"
                p = a - b
            Case "*"
                p = a * b
            Case "/"
                ' Dividing by zero leaves p unchanged instead of raising an error.
                If b <> 0 Then p = a / b
            Case Else
                ' With no pending operator, or with "=" pending, the display simply becomes the
                ' new total.
                p = b
        End Select
        opCode = op
        calValue = CStr(p)
        txtData.Text = calValue
    End Sub

End Class
End Namespace
