''' <summary>
''' Holds a CIN_FCRN identifier, a company name and a begin/end date pair, with no logic of its own.
''' The strings start empty, and both DateTime fields are set to Nothing, which for a DateTime means
''' DateTime.MinValue, so an unset date can't be told apart from a stored MinValue.
''' </summary>
Public Class Cls_DirectoryPrefil
    Private _CIN_FCRN As String = ""
    Private _Company_Name As String = ""
    Private _Begin_date As DateTime = Nothing
    Private _End_date As DateTime = Nothing

    Public Property CIN_FCRN() As String
        Get
            Return _CIN_FCRN
        End Get
        Set(ByVal Value As String)
            _CIN_FCRN = Value
        End Set
    End Property
    Public Property Company_Name() As String
        Get
            Return _Company_Name
        End Get
        Set(ByVal Value As String)
            _Company_Name = Value
        End Set
    End Property
    Public Property Begin_date() As DateTime
        Get
            Return _Begin_date
        End Get
        Set(ByVal Value As DateTime)
            _Begin_date = Value
        End Set
    End Property


    Public Property End_date() As DateTime
        Get
            Return _End_date
        End Get
        Set(ByVal Value As DateTime)
            _End_date = Value
        End Set
    End Property

End Class
