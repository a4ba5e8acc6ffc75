Imports System.ComponentModel

Namespace WebControl
    ''' <summary>
    ''' The suite's combo box: it keeps up to three lists of codes beside its items (ItemData,
    ''' ItemData1, ItemData2, one entry for each item in the same order), colours itself on focus
    ''' like WebTextBox, moves the focus with the arrow keys and draws its items aligned as Text_Align says.
    ''' </summary>
    Public Class WebCombo
        Inherits ComboBox

        ''' <summary>
        ''' Only Right, RightAlign and Center switch the combo to owner drawing (see Text_Align).
        ''' Center centres the items, and the other two align them to the right; the remaining
        ''' values use the normal drawing.
        ''' </summary>
        Public Enum MText_Align
            Not_Set
            [Default]
            Left
            Left_Align
            MLeft
            Right
            RightAlign
            Center
            WebCombo
        End Enum

        ''' <summary>A list of codes, one for each item. Used as text it is the code of the chosen
        ''' item ("" when none); the callers also hand it to Array functions.</summary>
        Public Class ItemDataList
            Inherits ArrayList
            ''' <summary>
            ''' The combo whose SelectedIndex picks the entry for the String conversion. The
            ''' initializers below set it, and when it is Nothing the conversion gives "".
            ''' </summary>
            Friend Owner As ComboBox
            ''' <summary>
            ''' Lets callers pass the list where an Array is expected. ArrayList.ToArray copies the
            ''' entries into a new Object array.
            ''' </summary>
            Public Shared Widening Operator CType(ByVal list As ItemDataList) As Array
                Return list.ToArray()
            End Operator
            ''' <summary>
            ''' Gives the entry at the owner's SelectedIndex. For example, with items "Cash" and
            ''' "Bank", ItemData holding "C01" and "B02", and SelectedIndex 1, the result is "B02".
            ''' An index of -1, or one past the end of a shorter list, gives "".
            ''' </summary>
            Public Shared Widening Operator CType(ByVal list As ItemDataList) As String
                Dim i As Integer = If(list.Owner Is Nothing, -1, list.Owner.SelectedIndex)
                Return If(i >= 0 AndAlso i < list.Count, CStr(list(i)), "")
            End Operator
            ''' <summary>
            ''' Lets the list be joined with text on either side as the chosen code, through the
            ''' String conversion.
            ''' </summary>
            Public Shared Operator &(ByVal text As String, ByVal list As ItemDataList) As String
                Return text & CType(list, String)
            End Operator
            Public Shared Operator &(ByVal list As ItemDataList, ByVal text As String) As String
                Return CType(list, String) & text
            End Operator
        End Class

        Private m_Align As MText_Align = MText_Align.Not_Set
        ''' <summary>
        ''' Enter and leave colours both start as the window colours, so focus changes show nothing
        ''' until they are set.
        ''' </summary>
        Private m_EnterColor As Color = SystemColors.Window
        Private m_LeaveColor As Color = SystemColors.Window
        Private m_EnterForeColor As Color = SystemColors.WindowText
        Private m_LeaveForeColor As Color = SystemColors.WindowText

        ''' <summary>
        ''' Each list is tied to this combo through Owner. The combo never adds or removes entries
        ''' when Items change, so callers must keep the lists aligned with the items.
        ''' </summary>
        Public ReadOnly Property ItemData As New ItemDataList With {.Owner = Me}
        Public ReadOnly Property ItemData1 As New ItemDataList With {.Owner = Me}
        Public ReadOnly Property ItemData2 As New ItemDataList With {.Owner = Me}

        Public Property BaloonToolTip As Microsoft.Web.WebUtil.CBalloonToolTip
        ''' <summary>
        ''' On by default, so Left and Right move the focus unless a form turns this off.
        ''' </summary>
        Public Property OnLeftRightMoveFocus As Boolean = True
        Public Property IsValidated As Boolean
        Public Property IsValueChanged As Boolean
        Public Property IsFieldEmpty As Boolean
        Public Property IsMandatory As Boolean
        Public Property IsGridColor_Changed As Boolean
        Public Property UseCustomRate As Boolean
        Public Property ConnectControlsArray As String = ""
        Public Property ListShowStarting As Integer
        ''' <summary>Debit/credit state a voucher row keeps on its Dr/Cr combo.</summary>
        Public Property Balance As Integer
        Public Property IsDrCr As Boolean
        ''' <summary>Set where the combo may also stand empty beside Dr and Cr.</summary>
        Public Property OrNothing As Boolean
        Public Property IsReadOnly As Boolean

        Public Property Text_Align As MText_Align
            Get
                Return m_Align
            End Get
            Set(ByVal value As MText_Align)
                m_Align = value
                ' Owner drawing is needed so that OnDrawItem can place the text; the other
                ' alignments go back to normal drawing.
                Me.DrawMode = If(value = MText_Align.Right OrElse value = MText_Align.RightAlign OrElse value = MText_Align.Center,
                                 DrawMode.OwnerDrawFixed, DrawMode.Normal)
                ' Repaints so that the new alignment shows at once.
                Me.Invalidate()
            End Set
        End Property

        Public Property EnterColor As Color
            Get
                Return m_EnterColor
            End Get
            Set(ByVal value As Color)
                m_EnterColor = value
            End Set
        End Property

        Public Property LeaveColor As Color
            Get
                Return m_LeaveColor
            End Get
            Set(ByVal value As Color)
                m_LeaveColor = value
                ' Applied at once, as the combo is shown in its leave colour when not focused;
                ' EnterColor only takes effect at the next OnEnter.
                Me.BackColor = value
            End Set
        End Property

        Public Property EnterForeColor As Color
            Get
                Return m_EnterForeColor
            End Get
            Set(ByVal value As Color)
                m_EnterForeColor = value
            End Set
        End Property

        Public Property LeaveForeColor As Color
            Get
                Return m_LeaveForeColor
            End Get
            Set(ByVal value As Color)
                m_LeaveForeColor = value
                Me.ForeColor = value
            End Set
        End Property

        Public Property BackColor1 As Color
            Get
                Return Me.BackColor
            End Get
            Set(ByVal value As Color)
                Me.BackColor = value
            End Set
        End Property

        Public Property ForeColorComboBox As Color
            Get
                Return Me.ForeColor
            End Get
            Set(ByVal value As Color)
                Me.ForeColor = value
            End Set
        End Property

        Public Property BaseCombo As ComboBoxStyle
            Get
                Return Me.DropDownStyle
            End Get
            Set(ByVal value As ComboBoxStyle)
                Me.DropDownStyle = value
            End Set
        End Property

        Public Property IsEditable As Boolean
            Get
                ' Only DropDownList counts as not editable, so the Simple style reads as editable
                ' too.
                Return Me.DropDownStyle <> ComboBoxStyle.DropDownList
            End Get
            Set(ByVal value As Boolean)
                ' Setting True always gives DropDown, so a Simple combo becomes DropDown.
                Me.DropDownStyle = If(value, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            End Set
        End Property

        Public Property CanEnable As Boolean
            Get
                Return Me.Enabled
            End Get
            Set(ByVal value As Boolean)
                Me.Enabled = value
            End Set
        End Property

        Public Property ItemIndex As Integer
            Get
                Return Me.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                Me.SelectedIndex = value
            End Set
        End Property

        ''' <summary>The text of the chosen item.</summary>
        Public ReadOnly Property WebComboText As String
            Get
                Return Me.Text
            End Get
        End Property

        Public ReadOnly Property gText As String
            Get
                Return Me.Text
            End Get
        End Property

        Public ReadOnly Property Value As String
            Get
                Return Me.Text
            End Get
        End Property

        Public ReadOnly Property hasValue As Boolean
            Get
                ' True when an item is chosen or when non-blank text has been typed without a
                ' match.
                Return Me.SelectedIndex >= 0 OrElse Me.Text.Trim() <> ""
            End Get
        End Property

        ''' <summary>The code (ItemData) of the chosen item, "" when none.</summary>
        Public ReadOnly Property CodeId As String
            Get
                Dim code As Object = SelectedCode()
                Return If(code Is Nothing, "", CStr(code))
            End Get
        End Property

        ''' <summary>The code of the chosen item, or its text where the item has no code.</summary>
        Public ReadOnly Property MyCode As String
            Get
                Dim code As Object = SelectedCode()
                Return If(code Is Nothing, Me.Text, CStr(code))
            End Get
        End Property

        ''' <summary>The code of the chosen item, or its index where the items have no codes.</summary>
        Public ReadOnly Property WebItems_StringValue As Object
            Get
                Dim code As Object = SelectedCode()
                Return If(code Is Nothing, Me.SelectedIndex, code)
            End Get
        End Property

        ''' <summary>
        ''' Only ItemData is consulted, never ItemData1 or ItemData2. For example, with three items,
        ''' two codes and SelectedIndex 2, this gives Nothing, so CodeId is "", MyCode is the text
        ''' and WebItems_StringValue is 2.
        ''' </summary>
        Private Function SelectedCode() As Object
            If Me.SelectedIndex >= 0 AndAlso Me.SelectedIndex < ItemData.Count Then Return ItemData(Me.SelectedIndex)
            Return Nothing
        End Function

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' The colours are set before the base call, so Enter handlers already see the focus
            ' colours.
            Me.BackColor = m_EnterColor
            Me.ForeColor = m_EnterForeColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Me.BackColor = m_LeaveColor
            Me.ForeColor = m_LeaveForeColor
            ' Trimmed first, so a box holding only spaces counts as empty.
            IsFieldEmpty = (Me.Text.Trim() = "")
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            ' Set on every selection change, including ones made from code; nothing here clears
            ' it, so callers reset it.
            IsValueChanged = True
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            ' Left and Right move the focus only while the list is closed. Right goes forward and
            ' Left goes backward, over tab stops, into nested containers and wrapping around.
            If OnLeftRightMoveFocus AndAlso Not Me.DroppedDown AndAlso (e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right) Then
                e.SuppressKeyPress = True
                Me.Parent?.SelectNextControl(Me, e.KeyCode = Keys.Right, True, True, True)
                ' Returning before the base call means KeyDown handlers never see these arrow
                ' keys.
                Return
            End If
            ' In read-only mode, Up, Down and Delete are swallowed because they would change the
            ' selection or the text.
            If IsReadOnly AndAlso (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Delete) Then
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' The base call still runs, so KeyPress handlers fire but see the key as already
            ' handled.
            If IsReadOnly Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            ' A read-only combo closes its list as soon as it starts to open, so no item can be
            ' picked with the mouse.
            If IsReadOnly Then Me.DroppedDown = False
            MyBase.OnDropDown(e)
        End Sub

        ''' <summary>
        ''' Runs only in owner-draw mode, so the alignment here is Right, RightAlign or Center.
        ''' Index -1 is the edit portion with no item, so only its background and focus rectangle
        ''' are drawn.
        ''' </summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then
                ' Anything other than Center is right-aligned; the text is always centred
                ' vertically.
                Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or
                    If(m_Align = MText_Align.Center, TextFormatFlags.HorizontalCenter, TextFormatFlags.Right)
                TextRenderer.DrawText(e.Graphics, Me.GetItemText(Me.Items(e.Index)), e.Font, e.Bounds, e.ForeColor, flags)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class
End Namespace
