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
    End Class
End Namespace
