''' <summary>
''' Holds one company's record (identifiers, category fields, capital, member count, key dates, a
''' registered address with its split parts, email, listing and status text) plus a list of
''' Cls_ComDirPrefil entries, each with an identifier, a name and a begin/end date pair. The
''' properties only store and return values; nothing checks a value or derives one from another. The
''' list and strings start empty, numbers start at zero and DateTime fields start at
''' DateTime.MinValue.
''' </summary>
Public Class Cls_ComPrefil

    Private _CIN As String = ""
    Private _Company_Name As String = ""
    Private _ROCCode As String = ""
    Private _Registration_Number As String = ""
    Private _Company_Category As String = ""
    Private _Company_SubCategory As String = ""
    Private _Class_of_Company As String = ""
    ''' <summary>
    ''' Capital figures are Double, so amounts are held in binary floating point and may not
    ''' round-trip exact decimal text; Paid_up_Capital is not checked against Authorised_Capital.
    ''' </summary>
    Private _Authorised_Capital As Double = 0.0
    Private _Paid_up_Capital As Double = 0.0
    ''' <summary>
    ''' Number_of_Members starts at 0, so an unset count reads the same as zero members.
    ''' </summary>
    Private _Number_of_Members As Integer = 0
    ''' <summary>
    ''' Nothing for a DateTime is DateTime.MinValue, so the incorporation, last AGM and balance
    ''' sheet dates all read MinValue until set, and a caller must compare against MinValue to
    ''' detect a missing date.
    ''' </summary>
    Private _Date_of_Incorporation As DateTime = Nothing
    ''' <summary>
    ''' The one-string registered address and the AddLine1 to Country parts are stored
    ''' independently; neither is built from the other.
    ''' </summary>
    Private _Registered_Address As String = ""
    Private _AddLine1 As String = ""
    Private _AddLine2 As String = ""
    Private _CIty As String = ""
    Private _State As String = ""
    Private _PinCode As String = ""
    ''' <summary>
    ''' Pan is the company's own field; directors' identifiers are held in each Cls_ComDirPrefil's
    ''' DIN_PAN.
    ''' </summary>
    Private _Pan As String = ""
    Private _District As String = ""
    Private _Country As String = ""
    Private _Email_Id As String = ""
    ''' <summary>
    ''' Listing status is free text, not Boolean, so readers must agree on the strings stored.
    ''' </summary>
    Private _Whether_Listed_or_not As String = ""
    Private _Date_of_last_AGM As DateTime = Nothing
    Private _Date_of_Balance_Sheet As DateTime = Nothing
    Private _Company_Status As String = ""
    ''' <summary>
    ''' Created with the instance, so obj_ComDirPrefil returns a usable empty list on a new object
    ''' and items can be added straight away; note the property is exposed under a different name
    ''' than this field.
    ''' </summary>
    Private _List_Directorprefil As List(Of Cls_ComDirPrefil) = New List(Of Cls_ComDirPrefil)

    Public Property CIN() As String
        Get
            Return _CIN
        End Get
        Set(ByVal Value As String)
            _CIN = Value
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
    Public Property ROCCode() As String
        Get
            Return _ROCCode
        End Get
        Set(ByVal Value As String)
            _ROCCode = Value
        End Set
    End Property
    Public Property Registration_Number() As String
        Get
            Return _Registration_Number
        End Get
        Set(ByVal Value As String)
            _Registration_Number = Value
        End Set
    End Property
    Public Property Company_Category() As String
        Get
            Return _Company_Category
        End Get
        Set(ByVal Value As String)
            _Company_Category = Value
        End Set
    End Property
    Public Property Company_SubCategory() As String
        Get
            Return _Company_SubCategory
        End Get
        Set(ByVal Value As String)
            _Company_SubCategory = Value
        End Set
    End Property
    Public Property Class_of_Company() As String
        Get
            Return _Class_of_Company
        End Get
        Set(ByVal Value As String)
            _Class_of_Company = Value
        End Set
    End Property
    Public Property Authorised_Capital() As Double
        Get
            Return _Authorised_Capital
        End Get
        Set(ByVal Value As Double)
            _Authorised_Capital = Value
        End Set
    End Property
    Public Property Paid_up_Capital() As Double
        Get
            Return _Paid_up_Capital
        End Get
        Set(ByVal Value As Double)
            _Paid_up_Capital = Value
        End Set
    End Property
    Public Property Number_of_Members() As Integer
        Get
            Return _Number_of_Members
        End Get
        Set(ByVal Value As Integer)
            _Number_of_Members = Value
        End Set
    End Property
    Public Property Date_of_Incorporation() As DateTime
        Get
            Return _Date_of_Incorporation
        End Get
        Set(ByVal Value As DateTime)
            _Date_of_Incorporation = Value
        End Set
    End Property

    Public Property Registered_Address() As String
        Get
            Return _Registered_Address
        End Get
        Set(ByVal Value As String)
            _Registered_Address = Value
        End Set
    End Property
    Public Property AddLine1() As String
        Get
            Return _AddLine1
        End Get
        Set(ByVal Value As String)
            _AddLine1 = Value
        End Set
    End Property
    Public Property AddLine2() As String
        Get
            Return _AddLine2
        End Get
        Set(ByVal Value As String)
            _AddLine2 = Value
        End Set
    End Property
    Public Property CIty() As String
        Get
            Return _CIty
        End Get
        Set(ByVal Value As String)
            _CIty = Value
        End Set
    End Property
    Public Property State() As String
        Get
            Return _State
        End Get
        Set(ByVal Value As String)
            _State = Value
        End Set
    End Property
    Public Property PinCode() As String
        Get
            Return _PinCode
        End Get
        Set(ByVal Value As String)
            _PinCode = Value
        End Set
    End Property
    Public Property Pan() As String
        Get
            Return _Pan
        End Get
        Set(ByVal Value As String)
            _Pan = Value
        End Set
    End Property
    Public Property District() As String
        Get
            Return _District
        End Get
        Set(ByVal Value As String)
            _District = Value
        End Set
    End Property
    Public Property Country() As String
        Get
            Return _Country
        End Get
        Set(ByVal Value As String)
            _Country = Value
        End Set
    End Property
    Public Property Email_Id() As String
        Get
            Return _Email_Id
        End Get
        Set(ByVal Value As String)
            _Email_Id = Value
        End Set
    End Property
    Public Property Whether_Listed_or_not() As String
        Get
            Return _Whether_Listed_or_not
        End Get
        Set(ByVal Value As String)
            _Whether_Listed_or_not = Value
        End Set
    End Property
    ''' <summary>
    ''' Date_of_last_AGM and Date_of_Balance_Sheet are independent values; nothing orders them
    ''' against each other or against Date_of_Incorporation.
    ''' </summary>
    Public Property Date_of_last_AGM() As DateTime
        Get
            Return _Date_of_last_AGM
        End Get
        Set(ByVal Value As DateTime)
            _Date_of_last_AGM = Value
        End Set
    End Property
    Public Property Date_of_Balance_Sheet() As DateTime
        Get
            Return _Date_of_Balance_Sheet
        End Get
        Set(ByVal Value As DateTime)
            _Date_of_Balance_Sheet = Value
        End Set
    End Property
    Public Property Company_Status() As String
        Get
            Return _Company_Status
        End Get
        Set(ByVal Value As String)
            _Company_Status = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter hands out the list itself, so adding or removing through it changes this object's
    ''' entries; the setter replaces the whole list and stores whatever it is given, Nothing
    ''' included.
    ''' </summary>
    Public Property obj_ComDirPrefil() As List(Of Cls_ComDirPrefil)
        Get
            Return _List_Directorprefil
        End Get
        Set(ByVal Value As List(Of Cls_ComDirPrefil))
            _List_Directorprefil = Value
        End Set
    End Property
End Class
''' <summary>
''' One entry of Cls_ComPrefil's list, holding DIN_PAN, a name and a begin/end date pair; it keeps
''' no reference back to the company that holds it.
''' </summary>
Public Class Cls_ComDirPrefil
    Private _DIN_PAN As String = ""
    Private _Name As String = ""
    ''' <summary>
    ''' Begin_date and End_date default to DateTime.MinValue and are not checked against each other,
    ''' so an End_date earlier than Begin_date is stored as given.
    ''' </summary>
    Private _Begin_date As DateTime = Nothing
    Private _End_date As DateTime = Nothing

    Public Property DIN_PAN() As String
        Get
            Return _DIN_PAN
        End Get
        Set(ByVal Value As String)
            _DIN_PAN = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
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
