Namespace Microsoft.Web.WebUtil
    ' The input settings and helpers the client's forms use on this text box (as WebControl.WebTextBox).
    Partial Public Class WebTextBox
        ''' <summary>How the text is shown. Names are the spellings the forms use; equal values mean the same format.</summary>
        Public Enum AUTOFORMAT_SETTINGS
            NONE = 0
            NONE_FORMAT = 0
            OFF = 0
            Without_Auto_Format = 0
            Nurmal_Text = 0
            Text = 0
            fn_Default = 0
            DEFAULT_FORMAT = 0
            AUTOFORMATCURRENCY = 1
            T_CURRENCY = 1
            AUTO = 1
            Account = 1
            AllCaps = 2
            ProperCase = 3
            PASSWORD = 4
            DIGIT = 5
            INT64 = 5
            Custom = 6
            IAccountCode = 6
            ALL = 6
        End Enum

        ''' <summary>Which keys the box takes.</summary>
        Public Enum INPUTTYPES_SETTINGS
            TEXT = 0
            None = 0
            TextBox = 0
            StringType = 0
            Any = 0
            DefaultInput = 0
            [STRING] = 0
            Statics = 0
            SZ_STRING_ALL = 0
            fn_Text = 0
            SimpleTextInput = 0
            InputText = 0
            All = 0
            General = 0
            AllCharacterKeys = 0
            Custom = 0
            WithSpecialCharacters = 0
            ALL_NORMAL_CHAR_NUMBERS = 0
            [INTEGER] = 1
            NumericOnly = 1
            Numeric = 1
            TYPEFLOAT = 2
            [Decimal] = 2
            WithNegFlg_NUMERIC_ONLY = 2
            ALPHANUMERIC = 3
            ALPHABATESWITHSPACE = 4
            OnlyAlpha = 4
            CharactersOnly = 4
        End Enum

        ''' <summary>Decimal places; the value is the number of places.</summary>
        Public Enum PRECISION_SETTINGS
            None = 0
            Nil = 0
            NONE_PRECISION = 0
            NA = 0
            ZeroPrecision = 0
            Zero = 0
            UPTO0DECIMAL = 0
            NO_PRECISION = 0
            WHOLE_NUMBER = 0
            SZ_0 = 0
            StandardCharacters = 0
            fn_Text = 0
            Text = 0
            Tow = 2
            PRECISION_2 = 2
            F12_2 = 2
            DOUBLE_ENTRY_13_2 = 2
            MinPrecisionThree = 3
            PRECISION4 = 4
            DecimalPrecision4 = 4
            All_Precision = 15
        End Enum

        Private ReadOnly m_Parameters As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Property AutoFormat As AUTOFORMAT_SETTINGS
        Public Property InputType As INPUTTYPES_SETTINGS
        Public Property Precision As PRECISION_SETTINGS
        Public Property IsValidated As Boolean

        ''' <summary>The text as typed.</summary>
        Public ReadOnly Property WebTextboxText As String
            Get
                Return Me.Text
            End Get
        End Property

        ''' <summary>The number in the text, thousands separators ignored; 0 when there is none.</summary>
        Public ReadOnly Property getDecimalValue As Decimal
            Get
                Return CDec(Val(Replace(Me.Text, ",", "")))
            End Get
        End Property

        ''' <summary>Selects the first item of the connected list view matching the name; True when found.</summary>
        Public Function SearchName(ByVal name As String) As Boolean
            Return WebTextBox_SearchList(name, m_SearchColumnIndex)
        End Function

        ''' <summary>Keeps a named value with the box (a later call with the same name replaces it).</summary>
        Public Sub AddParameter(ByVal name As String, ByVal value As String)
            m_Parameters(name) = value
        End Sub

        ' ---- The designer settings of the client's forms: focus and mandatory colours, help, pattern check ----
        Private m_BackColor1 As Color = SystemColors.Window
        Private m_Tip As ToolTip

        ''' <summary>View mode: the text can be read and selected but not changed.</summary>
        Public Property EnableViewMode As Boolean
            Get
                Return Me.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Me.ReadOnly = value
            End Set
        End Property

        ''' <summary>The back colour at rest; applied at once.</summary>
        Public Property Backcolor1 As Color
            Get
                Return m_BackColor1
            End Get
            Set(ByVal value As Color)
                m_BackColor1 = value
                Me.BackColor = value
            End Set
        End Property

        ''' <summary>A second back colour the forms' designers set; kept with the box.</summary>
        Public Property Backcolor2 As Color

        ''' <summary>The text colour; applied at once.</summary>
        Public Property ForeColorTextBox As Color
            Get
                Return Me.ForeColor
            End Get
            Set(ByVal value As Color)
                Me.ForeColor = value
            End Set
        End Property

        ''' <summary>Back colour while the box has the focus (Color.Empty leaves EnterColor in force).</summary>
        Public Property EnterFocusColor As Color = Color.Empty
        ''' <summary>Back colour once the box loses the focus (Color.Empty leaves LeaveColor in force).</summary>
        Public Property LeaveFocusColor As Color = Color.Empty
        ''' <summary>With MandatoryField, the back colour of a box left empty.</summary>
        Public Property MandatoryColor As Color = Color.Empty
        Public Property MandatoryField As Boolean
        ''' <summary>When set, the only characters typed keys may add (control keys always pass).</summary>
        Public Property CustomInputTypeString As String
        ''' <summary>A pattern the text must match when the box is validated; empty text passes.</summary>
        Public Property RegularExpression As String
        Public Property RegularExpressionErrorMessage As String
        ''' <summary>With ShowMessage, a text that fails RegularExpression is told in a message box.</summary>
        Public Property ShowMessage As Boolean
        ''' <summary>With ShowHelp, HelpString is shown under the box when it gets the focus.</summary>
        Public Property ShowHelp As Boolean
        Public Property HelpString As String = ""

        ''' <summary>The text shown when the mouse rests on the box.</summary>
        Public Property ToolTip As String
            Get
                Return If(m_Tip Is Nothing, "", m_Tip.GetToolTip(Me))
            End Get
            Set(ByVal value As String)
                If m_Tip Is Nothing Then m_Tip = New ToolTip()
                m_Tip.SetToolTip(Me, value)
            End Set
        End Property

        ''' <summary>A box only for showing: the text cannot be edited.</summary>
        Public Property DisplayOnly As Boolean
            Get
                Return Me.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Me.ReadOnly = value
            End Set
        End Property

        Public Property TextAlignment As HorizontalAlignment
            Get
                Return Me.TextAlign
            End Get
            Set(ByVal value As HorizontalAlignment)
                Me.TextAlign = value
            End Set
        End Property

        ''' <summary>The text of the box.</summary>
        Public Property Value As String
            Get
                Return Me.Text
            End Get
            Set(ByVal value As String)
                Me.Text = value
            End Set
        End Property

        ''' <summary>The index-th value of the list the box's Tag holds, with the box's text as Item2;
        ''' Nothing when the Tag holds no such entry.</summary>
        Public Function GetValue(ByVal index As Integer) As Tuple(Of Object, String)
            Dim values As IList = TryCast(Me.Tag, IList)
            If values Is Nothing OrElse index < 0 OrElse index >= values.Count Then Return Nothing
            Return Tuple.Create(values(index), Me.Text)
        End Function

        ' The overrides run after the event handlers of WebTextBox.vb, so these colours win where set.
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If Not EnterFocusColor.IsEmpty Then Me.BackColor = EnterFocusColor
            If ShowHelp AndAlso Not String.IsNullOrEmpty(HelpString) Then
                If m_Tip Is Nothing Then m_Tip = New ToolTip()
                m_Tip.Show(HelpString, Me, 0, Me.Height, 3000)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Not EnterFocusColor.IsEmpty Then Me.BackColor = EnterFocusColor
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            If Not LeaveFocusColor.IsEmpty Then Me.BackColor = LeaveFocusColor
            If MandatoryField AndAlso Not MandatoryColor.IsEmpty AndAlso Trim(Me.Text) = "" Then Me.BackColor = MandatoryColor
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not String.IsNullOrEmpty(CustomInputTypeString) AndAlso Not Char.IsControl(e.KeyChar) _
                AndAlso CustomInputTypeString.IndexOf(e.KeyChar) < 0 Then
                e.Handled = True
                Return
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            MyBase.OnValidating(e)
            If String.IsNullOrEmpty(RegularExpression) OrElse Me.Text = "" Then Return
            IsValidated = System.Text.RegularExpressions.Regex.IsMatch(Me.Text, RegularExpression)
            If Not IsValidated Then
                If ShowMessage Then MessageBox.Show(If(RegularExpressionErrorMessage, ""), Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
