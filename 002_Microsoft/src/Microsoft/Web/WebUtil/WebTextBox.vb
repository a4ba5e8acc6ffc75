' A text-box control that filters and reshapes what the user types, recolours itself on focus
' changes, moves focus with keystrokes through SendKeys, and can drive an attached ListView as an
' incremental search list. Typed characters pass through KeyPress, which may search the list, move
' focus, enforce numeric rules (Max, Min, DecimalPlace) or keep only a fixed set of characters.
' Arrow-like keys are handled in KeyDown, and TextChanged then rewrites the text through
' WebString.ConvertCase. Scratch fields (m_Position, m_Char, m_TempText) are shared by several
' members, and m_Updating stops TextChanged from reacting to its own rewrite. Option Compare Text
' makes every String = and <> comparison in the file case-insensitive, including those against
' MethodNameTable.rr strings and key characters.
Option Compare Text

Imports System.ComponentModel
Imports App

Namespace Microsoft.Web.WebUtil
    Partial Public Class WebTextBox
        ''' <summary>
        ''' Balloon tip that the ToolTip* setters push their values into and that LostFocus and
        ''' MouseDown destroy; replacing it through BaloonToolTip does not carry earlier settings
        ''' over.
        ''' </summary>
        Private m_BalloonTip As CBalloonToolTip = New CBalloonToolTip()
        ''' <summary>
        ''' Re-entry guard: TextChanged does nothing while this is set, so its own assignment to
        ''' Text does not convert the text a second time.
        ''' </summary>
        Private m_Updating As Boolean = CBool(IndexLookup.ps(4364))
        Private m_ToolTipStyle As CBalloonToolTip.ttStyleEnum = CType(IndexLookup.ps(4368), CBalloonToolTip.ttStyleEnum)
        Private m_ToolTipIconType As CBalloonToolTip.ttIconType = CType(IndexLookup.ps(4372), CBalloonToolTip.ttIconType)
        Private m_ToolTipTitle As String = MethodNameTable.rr(1168)
        Private m_ToolTipText As String = MethodNameTable.rr(1179)
        Private m_PopupOnDemand As Boolean = CBool(IndexLookup.ps(4376))
        Private m_Centered As Boolean = CBool(IndexLookup.ps(4380))
        Private m_ToolTipForeColor As System.Drawing.Color = Holder074.ast()
        Private m_ToolTipBackColor As System.Drawing.Color = Holder257.bhd()
        Private m_ToolTipDelayTime As Long = IndexLookup.ps(4384)
        Private m_ToolTipVisibleTime As Long = IndexLookup.ps(4388)
        Private m_ToolTipFont As System.Drawing.Font = New System.Drawing.Font(MethodNameTable.rr(1202), IndexLookup.blo(4392), CType(IndexLookup.ps(4396), System.Drawing.FontStyle))
        Private m_Reserved As Integer = IndexLookup.ps(4400)
        Private m_Calculator As frmCalculator = New frmCalculator()
        Private m_StringHelper As WebString = New WebString()
        ''' <summary>
        ''' Shared scratch index: the StringFormat and NumericOnly setters use it as their loop
        ''' variable, and TextChanged uses it to save the caret, so each of these overwrites what
        ''' the others left.
        ''' </summary>
        Private m_Position As Short = CShort(IndexLookup.ps(4404))
        Private m_Max As Double = IndexLookup.blp(4408)
        Private m_Min As Double = IndexLookup.blp(4416)
        Private m_DecimalPlace As Short = CShort(IndexLookup.ps(4424))
        ''' <summary>
        ''' Holds the String array returned by Split in KeyPress; being typed Object, it is indexed
        ''' late-bound.
        ''' </summary>
        Private m_SplitParts As Object
        ''' <summary>
        ''' Declared WithEvents so the SelectedIndexChanged handler at the end of the class follows
        ''' whichever ListView is assigned here and detaches from the one it replaces.
        ''' </summary>
        Private WithEvents Ext_List_View As System.Windows.Forms.ListView
        Private m_Char As String = ""
        ''' <summary>
        ''' Working copy of Text while characters are stripped; it is cleared again after each use.
        ''' </summary>
        Private m_TempText As String = ""
        Private m_SelectedOnEnter As Boolean = CBool(IndexLookup.ps(4428))
        Private m_OnEnterMoveFocus As Boolean = CBool(IndexLookup.ps(4432))
        Private m_SearchLeftOnly As Boolean = CBool(IndexLookup.ps(4436))
        Private m_FocusLost As Boolean = CBool(IndexLookup.ps(4440))
        Private m_ListViewReady As Boolean = CBool(IndexLookup.ps(4444))
        Private m_AlignRightStrictly As Boolean = CBool(IndexLookup.ps(4448))
        Private m_ConnectToListView As Boolean = CBool(IndexLookup.ps(4452))
        Private m_EnterColor As System.Drawing.Color = Holder141.axz()
        Private m_LeaveColor As System.Drawing.Color = Holder141.axz()
        Private m_EnterForeColor As System.Drawing.Color = Holder074.ast()
        Private m_LeaveForeColor As System.Drawing.Color = Holder074.ast()
        Private m_NumericOnly As Boolean = CBool(IndexLookup.ps(4456))
        Private m_SearchColumnIndex As Integer = IndexLookup.ps(4460)
        Private m_OnLeftRightMoveFocus As Boolean = CBool(IndexLookup.ps(4464))
        Private m_DisableTab As Boolean = CBool(IndexLookup.ps(4468))
        Private m_StringFormat As WebString.StringCase = CType(IndexLookup.ps(4472), WebString.StringCase)

        ''' <summary>
        ''' ListView_Connect runs after InitializeComponent, so it sees any list view attached by
        ''' then; with none it only resets m_ConnectToListView.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            InitializeComponent()

            ListView_Connect()
        End Sub

        ''' <summary>
        ''' Raised from KeyPress with the first selected list item when the configured key is
        ''' pressed while the list has a selection.
        ''' </summary>
        Public Event ListItemFound(ByVal ListItem As ListViewItem)

        ''' <summary>
        ''' A message whose WParam equals the configured value is swallowed when DisableTab is set:
        ''' the stored Boolean is returned and the base class never preprocesses that message. Every
        ''' other message, and that one when DisableTab is off, goes to the base. The WParam test
        ''' applies to every message type reaching this method.
        ''' </summary>
        Public Overrides Function PreProcessMessage(ByRef msg As Message) As Boolean
            Dim WParamValue As Integer
            WParamValue = msg.WParam.ToInt32()

            If WParamValue = IndexLookup.ps(3484) Then
                If m_DisableTab Then
                    Return CBool(IndexLookup.ps(3488))
                Else
                    Return MyBase.PreProcessMessage(msg)
                End If
            Else
                Return MyBase.PreProcessMessage(msg)
            End If

        End Function

#Region " Property Methods "

        <System.ComponentModel.DefaultValue(WebString.StringCase.None), System.ComponentModel.Category("BrasaTia Modifications"), System.ComponentModel.Description("Determines the Format and CASE of the String")> _
        Public Property StringFormat() As WebString.StringCase
            Get
                Return Me.m_StringFormat
            End Get
            Set(ByVal Value As WebString.StringCase)
                ' The new value is stored first, so if reformatting throws, the format is still
                ' changed but Text keeps its old content, because the Catch swallows the error.
                Try
                    Me.m_StringFormat = Value
                    ' For the format code held at this IndexLookup.ps entry, the text is filtered
                    ' instead of case-converted. Every character whose IsNumeric result equals the
                    ' stored Boolean and that is not in the allowed rr set is removed.
                    If (CInt(m_StringFormat) = IndexLookup.ps(3492)) Then
                        Dim int_len As Short

                        Me.m_TempText = Me.Text

                        int_len = CShort(Len(Me.m_TempText))
                        ' Mid returns an empty string past the end of the text rather than
                        ' throwing, so scanning to the original length stays within bounds.
                        For Me.m_Position = CShort(IndexLookup.ps(3496)) To int_len
                            Me.m_Char = Mid(Me.m_TempText, Me.m_Position, IndexLookup.ps(3500))
                            ' Replace below swaps every occurrence of an offending character for
                            ' the rr(1126) marker in one pass (case-insensitively, so both cases
                            ' of a letter go). Later positions holding that marker are skipped
                            ' here.
                            If Me.m_Char <> MethodNameTable.rr(1126) Then
                                If IsNumeric(Me.m_Char) = CBool(IndexLookup.ps(3508)) And Me.m_Char <> MethodNameTable.rr(694) And Me.m_Char <> MethodNameTable.rr(994) And Me.m_Char <> MethodNameTable.rr(1129) And Me.m_Char <> MethodNameTable.rr(1132) And Me.m_Char <> MethodNameTable.rr(1135) And Me.m_Char <> MethodNameTable.rr(980) Then
                                    Me.m_TempText = Replace(Me.m_TempText, Me.m_Char, MethodNameTable.rr(1126), , , CompareMethod.Text)
                                End If
                            End If
                        Next
                        ' All markers are removed in one pass, including any rr(1126) text that
                        ' was already in the original, since the loop never tests it.
                        Me.Text = Replace(Me.m_TempText, MethodNameTable.rr(1126), "", , , CompareMethod.Text)
                        Me.m_Char = ""
                        Me.m_TempText = ""
                    Else
                        ' Any other format is applied through WebString.ConvertCase. The resulting
                        ' Text assignment also raises TextChanged.
                        Me.Text = Me.m_StringHelper.ConvertCase(Me.Text, Value)
                    End If
                Catch ex As Exception
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Read by the Enter and Click handlers: when set, they select the whole text; otherwise
        ''' Enter places the caret at the end.
        ''' </summary>
        <System.ComponentModel.Category("BrasaTia Modifications"), _
             System.ComponentModel.DefaultValue(True), _
             System.ComponentModel.Description("Determines whether the text of the control will be SELECTED or NOT when got focus")> _
        Public Property SelectedOnEnter() As Boolean
            Get
                Return Me.m_SelectedOnEnter
            End Get
            Set(ByVal Value As Boolean)
                Me.m_SelectedOnEnter = Value
            End Set
        End Property

        <System.ComponentModel.Description("Determines whether ListView Is To Be Used Or Not for Searching Purpose"), _
            System.ComponentModel.Category("BrasaTia ListView"), _
            System.ComponentModel.DefaultValue(False)> _
        Public Property ConnectToListView() As Boolean
            Get
                Return Me.m_ConnectToListView
            End Get
            Set(ByVal Value As Boolean)
                ' Only a True value acts: ListView_Connect then configures the attached list, or
                ' resets this flag when there is none. Setting False leaves the list untouched.
                Me.m_ConnectToListView = Value
                If Value Then
                    Call ListView_Connect()
                End If
            End Set
        End Property

        <System.ComponentModel.Description("Determines whether next control got focus by pressing ENTER key or not "), _
            System.ComponentModel.DefaultValue(True), _
            System.ComponentModel.Category("BrasaTia Modifications")> _
        Public Property OnEnterBackMoveFocus() As Boolean
            Get
                Return Me.m_OnEnterMoveFocus
            End Get
            Set(ByVal Value As Boolean)
                Me.m_OnEnterMoveFocus = Value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(True), _
               System.ComponentModel.Description("Determines whether next or Previous control got focus by pressing Right or Left key or not "), _
               System.ComponentModel.Category("BrasaTia Modifications")> _
        Public Property OnLeftRightMoveFocus() As Boolean
            Get
                Return Me.m_OnLeftRightMoveFocus
            End Get
            Set(ByVal Value As Boolean)
                Me.m_OnLeftRightMoveFocus = Value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(False), _
         System.ComponentModel.Description("Determines whether Control accepts NUMERIC data only"), _
         System.ComponentModel.Category("BrasaTia Numeric Only")> _
        Public Property NumericOnly() As Boolean
            Get
                Return m_NumericOnly
            End Get
            Set(ByVal Value As Boolean)
                ' Turning the mode on strips the existing text with the same marker technique as
                ' StringFormat, but keeps only rr(694) and rr(980) besides characters passing the
                ' IsNumeric test. There is no Try here, so errors reach the caller. Turning it off
                ' leaves text and alignment as they are.
                m_NumericOnly = Value
                Dim int_len As Short
                If m_NumericOnly Then

                    Me.m_TempText = Me.Text

                    int_len = CShort(Len(Me.m_TempText))
                    For Me.m_Position = CShort(IndexLookup.ps(3588)) To int_len
                        Me.m_Char = Mid(Me.m_TempText, Me.m_Position, IndexLookup.ps(3592))
                        If Me.m_Char <> MethodNameTable.rr(1126) Then
                            If IsNumeric(Me.m_Char) = CBool(IndexLookup.ps(3600)) And Me.m_Char <> MethodNameTable.rr(694) And Me.m_Char <> MethodNameTable.rr(980) Then
                                Me.m_TempText = Replace(Me.m_TempText, Me.m_Char, MethodNameTable.rr(1126), , , CompareMethod.Text)
                            End If
                        End If
                    Next
                    Me.Text = Replace(Me.m_TempText, MethodNameTable.rr(1126), "", , , CompareMethod.Text)
                    Me.m_Char = ""
                    Me.m_TempText = ""
                    ' Alignment is applied here, in the AlignRightStrictly setter and on GotFocus,
                    ' so it takes effect whichever of the two properties is set first.
                    If m_AlignRightStrictly Then
                        Me.TextAlign = CType(IndexLookup.ps(3648), HorizontalAlignment)
                    End If
                End If
            End Set
        End Property

        <System.ComponentModel.DefaultValue(False), _
            System.ComponentModel.Category("BrasaTia Modifications"), System.ComponentModel.Description("Determines whether Control accepts TAB key")> _
        Public Property DisableTab() As Boolean
            Get
                ' Read only by PreProcessMessage.
                Return Me.m_DisableTab
            End Get
            Set(ByVal Value As Boolean)
                Me.m_DisableTab = Value
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia ListView"), _
        System.ComponentModel.DefaultValue(False), _
        System.ComponentModel.Description("Usable External List View")> _
        Public Property ListView() As System.Windows.Forms.ListView
            Get
                Return Me.Ext_List_View
            End Get
            Set(ByVal Value As System.Windows.Forms.ListView)
                Me.Ext_List_View = Value
                If Not Value Is Nothing Then
                    Me.ConnectToListView = CBool(IndexLookup.ps(3652))
                End If
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia ToolTip"), System.ComponentModel.Description("Usable External Baloon ToolTip")> _
        Public Property BaloonToolTip() As CBalloonToolTip
            Get
                Return Me.m_BalloonTip
            End Get
            Set(ByVal Value As CBalloonToolTip)
                ' Only the reference is swapped; values set earlier through the ToolTip*
                ' properties went to the previous instance.
                Me.m_BalloonTip = Value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(True), _
            System.ComponentModel.Description("Determines whether Alignt is Strictly Right for NUMERIC ONLY data"), _
            System.ComponentModel.Category("BrasaTia Numeric Only")> _
        Public Property AlignRightStrictly() As Boolean
            Get
                Return Me.m_AlignRightStrictly
            End Get
            Set(ByVal Value As Boolean)
                Me.m_AlignRightStrictly = Value
                ' With NumericOnly off, only the flag is stored and alignment is left alone.
                If (Value And m_NumericOnly) Then Me.TextAlign = CType(IndexLookup.ps(3656), HorizontalAlignment)
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia Numeric Only"), _
            System.ComponentModel.DefaultValue(999999999999L), _
            System.ComponentModel.Description("Maximum Acceptable Value for  NumericOnly data")> _
        Public Property Max() As Double
            Get
                Return Me.m_Max
            End Get
            Set(ByVal Value As Double)
                ' The current text is clamped at once in numeric mode. Val reads the leading
                ' number, so with Max 100 the text "150" becomes "100" and "150abc" also becomes
                ' "100". CStr formats the value with the current culture.
                Me.m_Max = Value
                If (Me.m_NumericOnly And Val(Me.Text) > Value) Then
                    Me.Text = CStr(Value)
                End If

            End Set
        End Property

        <System.ComponentModel.DefaultValue(-999999999999L), _
            System.ComponentModel.Description("Minimum Acceptable Value for  NumericOnly data"), _
            System.ComponentModel.Category("BrasaTia Numeric Only")> _
        Public Property Min() As Double
            Get
                Return Me.m_Min
            End Get
            Set(ByVal Value As Double)
                ' The same clamp works downward. Because Val of empty text is 0, setting Min to 5
                ' on an empty numeric box writes "5" into it.
                Me.m_Min = Value
                If (Me.m_NumericOnly And Val(Me.Text) < Value) Then
                    Me.Text = CStr(Value)
                End If
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia Numeric Only"), _
            System.ComponentModel.DefaultValue(2), _
            System.ComponentModel.Description("Decimal Places after PERIOD")> _
        Public Property DecimalPlace() As Short
            Get
                Return Me.m_DecimalPlace
            End Get
            Set(ByVal Value As Short)
                ' Read only in KeyPress, where it limits how many characters may follow the
                ' rr(980) character.
                Me.m_DecimalPlace = Value
            End Set
        End Property

        <System.ComponentModel.Description("Set this property True to Search like %str% mode, Setting it False will search like str% !"), _
         System.ComponentModel.Category("BrasaTia Modifications"), System.ComponentModel.DefaultValue(True)> _
        Public Property SearchLeftOnly() As Boolean
            Get
                ' When True, WebTextBox_SearchList matches rows whose column text starts with the
                ' search string; when False, it matches the string anywhere in the column text.
                ' Both tests ignore case.
                Return Me.m_SearchLeftOnly
            End Get
            Set(ByVal Value As Boolean)
                Me.m_SearchLeftOnly = Value
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia Modifications"), System.ComponentModel.Description("Determines the BackColor of the Control When Control Got Focus")> _
        Public Property EnterColor() As System.Drawing.Color
            Get
                Return Me.m_EnterColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Applied by the Enter and MouseDown handlers.
                Me.m_EnterColor = Value
            End Set
        End Property

        <System.ComponentModel.Description("Determines the BackColor of the Control When Control Lost Focus"), _
            System.ComponentModel.Category("BrasaTia Modifications")> _
        Public Property LeaveColor() As System.Drawing.Color
            Get
                Return Me.m_LeaveColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Also applied at once, besides on LostFocus.
                Me.m_LeaveColor = Value
                Me.BackColor = Value
            End Set
        End Property

        <System.ComponentModel.Description("Determines the ForeColor of the Control When Control Got Focus"), _
            System.ComponentModel.Category("BrasaTia Modifications")> _
        Public Property EnterForeColor() As System.Drawing.Color
            Get
                Return Me.m_EnterForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                Me.m_EnterForeColor = Value
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia ListView"), _
            System.ComponentModel.Description("Determines the ForeColor of the Control When Control Lost Focus")> _
        Public Property SearchColumnIndex() As Integer
            Get
                Return Me.m_SearchColumnIndex
            End Get
            Set(ByVal Value As Integer)
                ' Used as the SubItems index when searching and when copying a list row into Text.
                ' Setting it reruns ListView_Connect, which resets both focus-move flags whenever
                ' a list is attached.
                Me.m_SearchColumnIndex = Value
                Call ListView_Connect()
            End Set
        End Property

        <System.ComponentModel.Description("Determines the ForeColor of the Control When Control Lost Focus"), _
             System.ComponentModel.Category("BrasaTia Modifications")> _
        Public Property LeaveForeColor() As System.Drawing.Color
            Get
                Return Me.m_LeaveForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Also applied at once, besides on LostFocus.
                Me.m_LeaveForeColor = Value
                Me.ForeColor = Value
            End Set
        End Property

#End Region

#Region " Custom Event Procedures "

        ''' <summary>
        ''' Colours are switched first; the selection is then set from SelectedOnEnter.
        ''' </summary>
        Private Sub WebTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
            Me.BackColor = Me.m_EnterColor
            Me.ForeColor = Me.m_EnterForeColor
            If Me.m_SelectedOnEnter Then
                Me.SelectAll()
            Else
                Me.SelectionStart = Len(Me.Text)
            End If
        End Sub

        Private Sub WebTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
            ' Re-applies the alignment on every focus gain while numeric mode and strict alignment
            ' are both on.
            If (Me.m_NumericOnly) And (Me.m_NumericOnly) And (Me.m_AlignRightStrictly) Then
                Me.TextAlign = CType(IndexLookup.ps(3660), HorizontalAlignment)
            End If
        End Sub

        ''' <summary>
        ''' Assigns the field directly, bypassing the ListView setter, so neither ConnectToListView
        ''' nor ListView_Connect runs. Handler wiring still follows the WithEvents field.
        ''' </summary>
        Public Sub GetExternalListView(ByRef ListViewName As System.Windows.Forms.ListView)
            Me.Ext_List_View = ListViewName
        End Sub

        Private Sub WebTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
            If Not Me.m_Updating Then
                ' Emptying the box resets the selection state of every list item.
                If Len(Me.Text) = 0 Then
                    ListView_Initialize()
                End If
                ' A TextBox moves the caret when Text is assigned, so the caret is saved first and
                ' restored afterwards. If the caret test fails, m_Position keeps whatever an
                ' earlier step left there, and that value decides the restore.
                If Len(Me.Text) > IndexLookup.ps(3664) Then
                    If Me.SelectionStart >= IndexLookup.ps(3668) Then
                        Me.m_Position = CShort(Me.SelectionStart)
                    End If
                    ' The flag is set around the assignment so the TextChanged it raises returns
                    ' immediately instead of converting again.
                    Me.m_Updating = CBool(IndexLookup.ps(3672))
                    Me.Text = Me.m_StringHelper.ConvertCase(Me.Text, Me.m_StringFormat)
                    Me.m_Updating = CBool(IndexLookup.ps(3676))
                    If Me.m_Position >= IndexLookup.ps(3680) Then
                        Me.SelectionStart = Me.m_Position
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs in up to four stages: list search, focus movement, numeric filtering, and filtering
        ''' by the StringFormat code. Every e.Handled value comes from IndexLookup.ps; the checks
        ''' decide only when it is assigned, and a True Handled keeps the character out of the text.
        ''' </summary>
        Private Sub WebTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
            Dim LocalValue As Integer
            ' The search stage runs only when both focus flags and the list-present test equal
            ' their stored Booleans, which is the state ListView_Connect sets up.
            If (Me.m_OnEnterMoveFocus = CBool(IndexLookup.ps(3684))) And (Me.m_OnLeftRightMoveFocus = CBool(IndexLookup.ps(3688))) And ((Me.ListView Is Nothing) = CBool(IndexLookup.ps(3692))) Then
                If e.KeyChar = ChrW(IndexLookup.ps(3696)) Then
                    If Me.ListView IsNot Nothing Then
                        If Me.ListView.SelectedItems.Count >= IndexLookup.ps(3700) Then
                            ' The first selected item is reported and the key goes no further.
                            RaiseEvent ListItemFound(Me.ListView.SelectedItems(IndexLookup.ps(3704)))
                            Return
                        End If
                    End If
                Else
                    LocalValue = AscW(e.KeyChar)
                    ' For this character code, the list is searched with the text minus its last
                    ' characters (the count from IndexLookup.ps) before the key takes effect.
                    If LocalValue = IndexLookup.ps(3708) Then
                        If Len(Me.Text) > IndexLookup.ps(3712) Then
                            Dim Found1 As Boolean = Me.WebTextBox_SearchList(Strings.Left(Me.Text, Len(Me.Text) - IndexLookup.ps(3716)), Me.m_SearchColumnIndex)
                        End If
                    ElseIf Me.WebTextBox_SearchList(Me.Text & e.KeyChar, Me.m_SearchColumnIndex) Then
                        e.Handled = CBool(IndexLookup.ps(3720))
                    ElseIf LocalValue <> IndexLookup.ps(3724) Then
                        ' When the extended text finds nothing, the list is searched again with
                        ' the unchanged text, so the selection returns to the current text's
                        ' match.
                        Dim Found2 As Boolean = Me.WebTextBox_SearchList(Me.Text, Me.m_SearchColumnIndex)
                        e.Handled = CBool(IndexLookup.ps(3728))
                    End If
                End If
            End If

            If Me.m_OnEnterMoveFocus Then
                If e.KeyChar = ChrW(IndexLookup.ps(3732)) Then
                    ' SendWait blocks until the sent keys are processed, and the return keeps this
                    ' key out of every later stage.
                    SendKeys.SendWait(MethodNameTable.rr(1138))
                    e.Handled = CBool(IndexLookup.ps(3736))
                    Return
                ElseIf e.KeyChar = ChrW(IndexLookup.ps(3740)) Then
                    ' VB's And binds tighter than Or, so this reads (caret at the configured start
                    ' with the configured selection length) or (whole text selected). An empty box
                    ' with nothing selected meets the second part.
                    If Me.SelectionStart = IndexLookup.ps(3744) And Me.SelectionLength = IndexLookup.ps(3748) Or Me.SelectionLength = Len(Me.Text) Then
                        e.Handled = CBool(IndexLookup.ps(3752))
                        SendKeys.SendWait(MethodNameTable.rr(1149))
                        Return
                    Else
                        e.Handled = CBool(IndexLookup.ps(3756))
                        Return
                    End If
                End If
            End If

            If Me.m_NumericOnly Then
                ' Numeric mode admits only characters passing IsNumeric, rr(980) and rr(694); any
                ' other key drops to the final Else, which sets Handled and returns.
                If IsNumeric(e.KeyChar) Or CStr(e.KeyChar) = MethodNameTable.rr(980) Or CStr(e.KeyChar) = MethodNameTable.rr(694) Then

                    If IsNumeric(e.KeyChar) Then

                        ' The value tested is the text with the key replacing the selection at the caret.
                        ' Example: text "99", caret at 2, Max 100. Typing "9" tests Val("999") =
                        ' 999, which is above Max.
                        If Val(Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, CStr(e.KeyChar))) > Me.m_Max Then e.Handled = CBool(IndexLookup.ps(3776))

                        ' Min is tested only when negative. With a positive Min, the first digit
                        ' of a valid number would already fail: Min 10, typing "1" toward "15"
                        ' tests Val("1") = 1. With Min -50, "-9" plus "9" tests -99 and sets
                        ' Handled.
                        If Me.m_Min < 0 AndAlso Val(Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, CStr(e.KeyChar))) < Me.m_Min Then e.Handled = CBool(IndexLookup.ps(3780))

                    End If

                    ' A second rr(980) sets Handled. So does a caret further left than
                    ' DecimalPlace characters from the end: with text "12345" and DecimalPlace 2,
                    ' caret 1 is below 5 - 2 = 3 and is caught, while caret 3 leaves exactly two
                    ' characters after it.
                    If CStr(e.KeyChar) = MethodNameTable.rr(980) Then
                        If Me.m_DecimalPlace > IndexLookup.ps(3788) Then
                            If InStr(IndexLookup.ps(3792), Me.Text, MethodNameTable.rr(980)) > IndexLookup.ps(3800) Then
                                e.Handled = CBool(IndexLookup.ps(3804))

                            ElseIf Me.SelectionStart < Len(Me.Text) - Me.m_DecimalPlace Then
                                e.Handled = CBool(IndexLookup.ps(3808))

                            End If
                        Else
                            e.Handled = CBool(IndexLookup.ps(3812))
                        End If
                    Else
                        ' This branch covers digits and rr(694). Once an rr(980) is present, the
                        ' part after it is checked against DecimalPlace.
                        If InStr(IndexLookup.ps(3816), Me.Text, MethodNameTable.rr(980)) > IndexLookup.ps(3824) Then
                            Me.m_SplitParts = Split(Me.Text, MethodNameTable.rr(980))

                            ' Only the part right after the first rr(980) is measured; Split makes
                            ' the indexing at this IndexLookup.ps entry refer to that part.
                            If Len(Me.m_SplitParts(IndexLookup.ps(3844))) >= Me.m_DecimalPlace Then
                                ' Only a caret after the decimal separator with nothing selected is
                                ' refused, so typing before the separator, or over selected decimals, is
                                ' still allowed.
                                If Me.SelectionStart > Me.Text.IndexOf(MethodNameTable.rr(980)) AndAlso Me.SelectionLength = 0 Then
                                    e.Handled = CBool(IndexLookup.ps(3848))

                                End If
                            End If
                        End If

                    End If

                    ' An rr(694) key sets Handled and returns in three cases: when one is already
                    ' present, when the caret is past the configured position, or when Min is at
                    ' or above the configured threshold.
                    If CStr(e.KeyChar) = MethodNameTable.rr(694) Then
                        If InStr(IndexLookup.ps(3856), Me.Text, MethodNameTable.rr(694)) > IndexLookup.ps(3864) Then
                            e.Handled = CBool(IndexLookup.ps(3868))
                            Return
                        ElseIf Me.SelectionStart > IndexLookup.ps(3872) Then
                            e.Handled = CBool(IndexLookup.ps(3876))
                            Return
                        ElseIf Me.m_Min >= IndexLookup.blp(3880) Then
                            e.Handled = CBool(IndexLookup.ps(3888))

                            Return
                        End If
                    End If
                Else
                    ' Both branches assign Handled and return, so a disallowed key never reaches
                    ' later code; the character code at this IndexLookup.ps entry gets its own
                    ' stored value.
                    If e.KeyChar = ChrW(IndexLookup.ps(3892)) Then

                        e.Handled = CBool(IndexLookup.ps(3896))
                        Return
                    Else
                        e.Handled = CBool(IndexLookup.ps(3900))
                        Return
                    End If
                End If
            ElseIf CInt(Me.m_StringFormat) = IndexLookup.ps(3904) Then
                If Not (IsNumeric(e.KeyChar) Or CStr(e.KeyChar) = MethodNameTable.rr(994) Or CStr(e.KeyChar) = MethodNameTable.rr(694) Or CStr(e.KeyChar) = MethodNameTable.rr(1129) Or CStr(e.KeyChar) = MethodNameTable.rr(1132) Or CStr(e.KeyChar) = MethodNameTable.rr(980) Or CStr(e.KeyChar) = MethodNameTable.rr(1135)) Then
                    e.Handled = CBool(IndexLookup.ps(3956))
                End If
            End If
        End Sub

        ''' <summary>
        ''' With OnLeftRightMoveFocus set, one key pair moves focus backward from the configured
        ''' caret position and another moves it forward from the end of the text; every such key
        ''' returns here. With the flag off, two key values step through the list instead, and they
        ''' also return even when no list is attached. Other keys fall through to the calculator
        ''' keys.
        ''' </summary>
        Private Sub WebTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
            If Me.m_OnLeftRightMoveFocus Then
                If (e.KeyValue = IndexLookup.ps(3960)) Or (e.KeyValue = IndexLookup.ps(3964)) Then

                    If Me.SelectionStart = IndexLookup.ps(3968) And Me.SelectionLength = IndexLookup.ps(3972) Then
                        e.SuppressKeyPress = CBool(IndexLookup.ps(3976))
                        SendKeys.SendWait(MethodNameTable.rr(1149))
                        Return
                    Else
                        e.SuppressKeyPress = CBool(IndexLookup.ps(3980))
                        Return
                    End If
                ElseIf (e.KeyValue = IndexLookup.ps(3984)) Or (e.KeyValue = IndexLookup.ps(3988)) Then
                    ' Focus moves forward only when the caret sits at the end of the text with the
                    ' configured selection length; otherwise only SuppressKeyPress is set.
                    If Me.SelectionStart = Len(Me.Text) And Me.SelectionLength = IndexLookup.ps(3992) Then
                        e.SuppressKeyPress = CBool(IndexLookup.ps(3996))
                        SendKeys.SendWait(MethodNameTable.rr(1138))
                        Return
                    Else
                        e.SuppressKeyPress = CBool(IndexLookup.ps(4000))
                        Return
                    End If

                End If
            Else

                If e.KeyValue = IndexLookup.ps(4004) Then
                    If Me.ListView IsNot Nothing Then
                        ' Navigation needs at least one item beyond the threshold; the helper's
                        ' return value is ignored.
                        If Me.ListView.Items.Count > IndexLookup.ps(4008) Then
                            e.SuppressKeyPress = CBool(IndexLookup.ps(4012))
                            Dim CHK1 = Me.ListView_KeyDown_Sub_UP(Me.ListView)
                        End If
                    End If
                    Return
                ElseIf e.KeyValue = IndexLookup.ps(4016) Then
                    If Me.ListView IsNot Nothing Then
                        If Me.ListView.Items.Count > IndexLookup.ps(4020) Then
                            e.SuppressKeyPress = CBool(IndexLookup.ps(4024))
                            Dim CHK2 = Me.ListView_KeyDown_Sub_DN(Me.ListView)
                        End If
                    End If
                    Return
                End If

            End If

            If Me.m_NumericOnly Then

                ' Calculator keys act only when Val of the text differs from the stored value.
                ' Each key-code group sends its configured character, the text and a flag to
                ' frmCalculator.dispalyCal through the type name, not through the m_Calculator
                ' field, and the result replaces Text.
                If Val(Me.Text & "") <> IndexLookup.blp(4028) Then
                    If (CInt(e.KeyCode) = IndexLookup.ps(4036)) Or (CInt(e.KeyCode) = IndexLookup.ps(4040)) Then
                        Me.Text = frmCalculator.dispalyCal(ChrW(IndexLookup.ps(4044)), Me.Text, CBool(IndexLookup.ps(4048)))
                        e.SuppressKeyPress = CBool(IndexLookup.ps(4052))
                    ElseIf (CInt(e.KeyCode) = IndexLookup.ps(4056)) Or (CInt(e.KeyCode) = IndexLookup.ps(4060)) Then
                        Me.Text = frmCalculator.dispalyCal(ChrW(IndexLookup.ps(4064)), Me.Text, CBool(IndexLookup.ps(4068)))
                        e.SuppressKeyPress = CBool(IndexLookup.ps(4072))
                    ElseIf CInt(e.KeyCode) = IndexLookup.ps(4076) Then
                        Me.Text = frmCalculator.dispalyCal(ChrW(IndexLookup.ps(4080)), Me.Text, CBool(IndexLookup.ps(4084)))
                        e.SuppressKeyPress = CBool(IndexLookup.ps(4088))
                    ElseIf (CInt(e.KeyCode) = IndexLookup.ps(4092)) Or (CInt(e.KeyCode) = IndexLookup.ps(4096)) Then
                        Me.Text = frmCalculator.dispalyCal(ChrW(IndexLookup.ps(4100)), Me.Text, CBool(IndexLookup.ps(4104)))
                        e.SuppressKeyPress = CBool(IndexLookup.ps(4108))
                    End If
                End If

            End If

        End Sub

        Private Sub WebTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
            ' Each Text assignment below raises TextChanged, which may reformat the text or reset
            ' the list selection when the text becomes empty.
            Me.m_BalloonTip.Destroy()
            ' Every occurrence of the rr(1162) and rr(1165) strings is removed when focus leaves.
            Me.Text = Replace(Me.Text, MethodNameTable.rr(1162), "")
            Me.Text = Replace(Me.Text, MethodNameTable.rr(1165), "")
            Me.BackColor = Me.m_LeaveColor
            Me.ForeColor = Me.m_LeaveForeColor
            Me.m_FocusLost = CBool(IndexLookup.ps(4136))
        End Sub

        Private Sub WebTextBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
            ' Clicking removes the balloon tip and re-applies the enter colours, even when focus
            ' did not change.
            m_BalloonTip.Destroy()
            Me.BackColor = m_EnterColor
            Me.ForeColor = m_EnterForeColor
        End Sub

        Private Sub WebTextBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
            ' Selects everything on each click while SelectedOnEnter is set, so a click never
            ' leaves a plain caret.
            If m_SelectedOnEnter Then
                Me.SelectAll()
            End If
        End Sub
#End Region

#Region " >>  User Defined Procedures  << "

        ''' <summary>
        ''' Sets every item's Selected to the same stored value. The search and navigation helpers
        ''' call it before marking a new item, and TextChanged calls it when the text is emptied.
        ''' </summary>
        Private Sub ListView_Initialize()
            If Not Me.ListView Is Nothing Then
                For i As Integer = IndexLookup.ps(4148) To Me.ListView.Items.Count - IndexLookup.ps(4144)
                    Me.ListView.Items(i).Selected = CBool(IndexLookup.ps(4152))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Returns the Boolean default, False, when there is no list or when SearchColInd is above
        ''' Columns.Count minus the configured offset. Otherwise it scans every item, marks and
        ''' scrolls to the first match only, and keeps looping without selecting any further match.
        ''' </summary>
        Private Function WebTextBox_SearchList(ByVal SearchStr As String, ByVal SearchColInd As Integer) As Boolean
            Dim ListItemFind As Boolean = CBool(IndexLookup.ps(4160))
            If Not Me.ListView Is Nothing Then
                If Me.ListView.Columns.Count - IndexLookup.ps(4164) >= SearchColInd Then
                    ListView_Initialize()
                    WebTextBox_SearchList = CBool(IndexLookup.ps(4168))

                    For i As Integer = IndexLookup.ps(4176) To Me.ListView.Items.Count - IndexLookup.ps(4172)

                        If Me.m_SearchLeftOnly Then

                            ' Left returns the whole string when it is shorter, so "ab" matches
                            ' "ABC" but not "A". An empty search string matches the first item.
                            If UCase(Strings.Left(Me.ListView.Items.Item(i).SubItems(SearchColInd).Text, Len(SearchStr))) = UCase(SearchStr) Then
                                If Not ListItemFind Then

                                    WebTextBox_SearchList = CBool(IndexLookup.ps(4184))
                                    Me.ListView.Items.Item(i).Selected = CBool(IndexLookup.ps(4188))
                                    Me.ListView.Items.Item(i).EnsureVisible()
                                    ListItemFind = CBool(IndexLookup.ps(4192))
                                End If
                            End If

                        Else
                            ' String.Contains is case-sensitive and ordinal, which is why both
                            ' sides are upper-cased here; an empty search string matches the first
                            ' item.
                            If UCase(Me.ListView.Items.Item(i).SubItems(SearchColInd).Text).Contains(UCase(SearchStr)) Then

                                If Not ListItemFind Then
                                    WebTextBox_SearchList = CBool(IndexLookup.ps(4196))
                                    Me.ListView.Items.Item(i).Selected = CBool(IndexLookup.ps(4200))
                                    Me.ListView.Items.Item(i).EnsureVisible()
                                    ListItemFind = CBool(IndexLookup.ps(4204))
                                End If

                            End If
                        End If

                    Next

                End If
            End If
        End Function

        ''' <summary>
        ''' Called from the constructor and from the ConnectToListView and SearchColumnIndex
        ''' setters. With a list attached, it fixes the list's View, HideSelection, MultiSelect and
        ''' FullRowSelect. It also overwrites both focus-move flags, which switches KeyPress and
        ''' KeyDown into list mode.
        ''' </summary>
        Private Sub ListView_Connect()

            If Me.ListView Is Nothing Then
                Me.m_ConnectToListView = CBool(IndexLookup.ps(4212))
            Else
                Me.ListView.View = CType(IndexLookup.ps(4216), System.Windows.Forms.View)
                Me.m_OnLeftRightMoveFocus = CBool(IndexLookup.ps(4220))
                Me.m_OnEnterMoveFocus = CBool(IndexLookup.ps(4224))
                Me.ListView.HideSelection = CBool(IndexLookup.ps(4228))
                Me.ListView.MultiSelect = CBool(IndexLookup.ps(4232))
                Me.ListView.FullRowSelect = CBool(IndexLookup.ps(4236))

            End If

        End Sub

        ''' <summary>
        ''' Moves the selection one item up, wrapping to the last item when the selected index is
        ''' not above the threshold. With nothing selected, it marks the item at the configured
        ''' index without clearing first. The chosen row's text then replaces Text, raising
        ''' TextChanged, and the caret goes to the end.
        ''' </summary>
        Private Function ListView_KeyDown_Sub_UP(ByRef ListViewName As System.Windows.Forms.ListView) As Object
            If (ListViewName.Items.Count > IndexLookup.ps(4240)) Then
                If ListViewName.SelectedItems.Count > IndexLookup.ps(4244) Then
                    Dim x As Integer = ListViewName.SelectedItems(IndexLookup.ps(4248)).Index
                    If x > IndexLookup.ps(4252) Then
                        ListView_Initialize()
                        ListViewName.Items(x - IndexLookup.ps(4256)).Selected = CBool(IndexLookup.ps(4260))
                        ListViewName.Items(x - IndexLookup.ps(4264)).EnsureVisible()
                    Else
                        ListView_Initialize()
                        ListViewName.Items(ListViewName.Items.Count - IndexLookup.ps(4268)).Selected = CBool(IndexLookup.ps(4272))
                        ListViewName.Items(ListViewName.Items.Count - IndexLookup.ps(4276)).EnsureVisible()
                    End If
                Else
                    ListViewName.Items(IndexLookup.ps(4280)).Selected = CBool(IndexLookup.ps(4284))
                    ListViewName.Items(IndexLookup.ps(4288)).EnsureVisible()
                End If

                ' Column 0 uses the item's own Text; any other index reads that subitem. Unlike
                ' the down handler, exceptions here are not caught.
                If Me.m_SearchColumnIndex = 0 Then
                    Me.Text = ListViewName.SelectedItems(IndexLookup.ps(4292)).Text
                Else
                    Me.Text = ListViewName.SelectedItems(IndexLookup.ps(4296)).SubItems(Me.m_SearchColumnIndex).Text
                End If
                Me.SelectionStart = Me.Text.Length
            End If

        End Function

        ''' <summary>
        ''' Mirrors the up handler: it steps one item down and wraps to the configured first index
        ''' from the last item. Failures while copying the row into Text are swallowed, so Text then
        ''' stays unchanged.
        ''' </summary>
        Private Function ListView_KeyDown_Sub_DN(ByRef ListViewName As System.Windows.Forms.ListView) As Object
            Dim Itm As Integer = ListViewName.Items.Count

            If (Itm > IndexLookup.ps(4300)) Then
                If ListViewName.SelectedItems.Count > IndexLookup.ps(4304) Then
                    Dim x As Integer = ListViewName.SelectedItems(IndexLookup.ps(4308)).Index

                    If x < Itm - IndexLookup.ps(4312) Then

                        ListView_Initialize()
                        ListViewName.Items(x + IndexLookup.ps(4316)).Selected = CBool(IndexLookup.ps(4320))

                        ListViewName.Items(x + IndexLookup.ps(4324)).EnsureVisible()
                    Else

                        ListView_Initialize()
                        ListViewName.Items(IndexLookup.ps(4328)).Selected = CBool(IndexLookup.ps(4332))

                        ListViewName.Items(IndexLookup.ps(4336)).EnsureVisible()
                    End If
                Else

                    ListViewName.Items(IndexLookup.ps(4340)).Selected = CBool(IndexLookup.ps(4344))

                    ListViewName.Items(IndexLookup.ps(4348)).EnsureVisible()
                End If

                If Me.m_SearchColumnIndex = 0 Then
                    Try
                        Me.Text = ListViewName.SelectedItems(IndexLookup.ps(4352)).Text
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        Me.Text = ListViewName.SelectedItems(IndexLookup.ps(4356)).SubItems(Me.m_SearchColumnIndex).Text
                    Catch ex As Exception
                    End Try
                End If

                Me.SelectionStart = Me.Text.Length
            End If

        End Function

#End Region

#Region " ToolTip properties "

        <System.ComponentModel.DefaultValue(1), _
         System.ComponentModel.Description("Get Or Sets The Tool Tip Style"), System.ComponentModel.Category("BrasaTia ToolTip")> _
        Public Property ToolTipStyle() As CBalloonToolTip.ttStyleEnum
            Get
                Return m_ToolTipStyle
            End Get
            Set(ByVal Value As CBalloonToolTip.ttStyleEnum)
                m_ToolTipStyle = Value
                ' Every tooltip setter stores its field and forwards the value to the current
                ' m_BalloonTip instance.
                m_BalloonTip.Style = Value
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia ToolTip"), _
        System.ComponentModel.DefaultValue(0), _
        System.ComponentModel.Description("Get Or Sets The Tool Tip Icon Type")> _
        Public Property ToolTipIconType() As CBalloonToolTip.ttIconType
            Get
                Return m_ToolTipIconType
            End Get
            Set(ByVal Value As CBalloonToolTip.ttIconType)
                m_ToolTipIconType = Value
                m_BalloonTip.Icon = Value
            End Set
        End Property

        <System.ComponentModel.DefaultValue(True), _
        System.ComponentModel.Category("BrasaTia ToolTip"), _
        System.ComponentModel.Description("Get Or Sets The PopupOnDemand Property")> _
        Public Property PopupOnDemand() As Boolean
            Get
                Return m_PopupOnDemand
            End Get
            Set(ByVal Value As Boolean)
                m_PopupOnDemand = Value
                m_BalloonTip.PopupOnDemand = Value
            End Set

        End Property

        <System.ComponentModel.DefaultValue(False), _
        System.ComponentModel.Description("Get Or Sets The Center Alignment"), _
        System.ComponentModel.Category("BrasaTia ToolTip")> _
        Public Property Centered() As Boolean
            Get
                Return m_Centered
            End Get
            Set(ByVal Value As Boolean)
                m_Centered = Value
                m_BalloonTip.Centered = Value
            End Set
        End Property

        <System.ComponentModel.DefaultValue("Title"), _
        System.ComponentModel.Category("BrasaTia ToolTip"), _
        System.ComponentModel.Description("Get Or Sets The Title of ToolTip")> _
        Public Property ToolTipTitle() As String
            Get
                Return m_ToolTipTitle
            End Get
            Set(ByVal Value As String)
                m_ToolTipTitle = Value
                m_BalloonTip.Title = Value
            End Set
        End Property

        <System.ComponentModel.Description("Get Or Sets The Title of ToolTip"), _
        System.ComponentModel.DefaultValue("Sample Text"), _
        System.ComponentModel.Category("BrasaTia ToolTip")> _
        Public Property ToolTipText() As String
            Get
                Return m_ToolTipText
            End Get
            Set(ByVal Value As String)
                m_ToolTipText = Value
                m_BalloonTip.TipText = Value
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia ToolTip"), _
        System.ComponentModel.Description("Get Or Sets The Back Color of ToolTip")> _
        Public Property ToolTipBackColor() As System.Drawing.Color
            Get
                Return m_ToolTipBackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Only the field is set here; nothing is forwarded to the balloon tip.
                m_ToolTipBackColor = Value
            End Set
        End Property

        <System.ComponentModel.Description("Get Or Sets The Fore Color of ToolTip"), _
        System.ComponentModel.Category("BrasaTia ToolTip")> _
        Public Property ToolTipForeColor() As System.Drawing.Color
            Get
                Return m_ToolTipForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                m_ToolTipForeColor = Value
            End Set
        End Property

        <System.ComponentModel.Description("Get Or Sets The Font of ToolTip"), _
        System.ComponentModel.Category("BrasaTia ToolTip")> _
        Public Property ToolTipFont() As System.Drawing.Font
            Get
                Return m_ToolTipFont
            End Get
            Set(ByVal Value As System.Drawing.Font)
                m_ToolTipFont = Value
                m_BalloonTip.TipFont = Value
            End Set
        End Property

        <System.ComponentModel.Description("Get Or Sets The Delay Time of ToolTip in MiliSeconds"), _
            System.ComponentModel.Category("BrasaTia ToolTip")> _
        Public Property ToolTipDelayTime() As Long
            Get
                Return m_ToolTipDelayTime
            End Get
            Set(ByVal Value As Long)
                m_ToolTipDelayTime = Value
                ' CInt narrows the Long and throws OverflowException for values outside the
                ' Integer range, after the field has already been stored.
                m_BalloonTip.DelayTime = CInt(Value)
            End Set
        End Property

        <System.ComponentModel.Category("BrasaTia ToolTip"), _
        System.ComponentModel.Description("Get Or Sets The Delay Time of ToolTip in MiliSeconds")> _
        Public Property ToolTipVisibleTime() As Long
            Get
                Return m_ToolTipVisibleTime
            End Get
            Set(ByVal Value As Long)
                m_ToolTipVisibleTime = Value
                ' The same narrowing applies as for the delay time.
                m_BalloonTip.VisibleTime = CInt(Value)
            End Set
        End Property

        ''' <summary>
        ''' Works on the tooltip passed in, not necessarily m_BalloonTip. Reading Handle creates the
        ''' window if it does not exist yet; the tip is created on that handle and then shown with
        ''' the IndexLookup.ps value, Left + Height and the handle. LostFocus and MouseDown destroy
        ''' only m_BalloonTip.
        ''' </summary>
        Public Function ShowTip(ByRef ToolTipName As CBalloonToolTip) As Object
            Dim hOwner As IntPtr
            hOwner = Me.Handle
            Dim res1 As Boolean = ToolTipName.CreateToolTip(hOwner.ToInt32())
            hOwner = Me.Handle
            ToolTipName.Show(IndexLookup.ps(4360), Me.Left + Me.Height, hOwner.ToInt32())
        End Function

        Public Function DestroyTip(ByRef ToolTipName As CBalloonToolTip) As Object
            ToolTipName.Destroy()
        End Function
#End Region

        Public Event ListViewSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Relays the attached list's SelectedIndexChanged unchanged, with the list as sender.
        ''' </summary>
        Private Sub WebTextBox_ListViewSelectedIndexChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ext_List_View.SelectedIndexChanged
            RaiseEvent ListViewSelectedIndexChanged(sender, e)
        End Sub

    End Class
End Namespace
