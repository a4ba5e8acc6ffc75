' Holds one signatory's details as independent properties: identifiers, name parts, a one-string
' address plus split address fields, designation, appointment and DSC data, a second set of name
' parts, date of birth, email and phone. No property validates anything or derives it from
' another, so keeping related fields consistent is left to whoever fills the object. Strings start
' empty and DateTime fields start at DateTime.MinValue.
Imports System
Public Class Cls_SignatoriesPrefil
    ''' <summary>
    ''' Kept separate from _Pan_No; nothing here copies one into the other, so both must be set if
    ''' both are read.
    ''' </summary>
    Private _DIN_DPIN_PAN As String = ""
    Private _First_Name As String = ""
    Private _Middle_Name As String = ""
    Private _Last_Name As String = ""
    Private _Pan_No As String = ""
    ''' <summary>
    ''' A single-string address stored alongside the split address fields below; the class neither
    ''' builds it from them nor splits it into them.
    ''' </summary>
    Private _Present_Residential_Address As String = ""
    Private _AddLine1 As String = ""
    Private _AddLine2 As String = ""
    Private _CIty As String = ""
    Private _State As String = ""
    ''' <summary>
    ''' StateCode and State are independent strings; setting one does not look up or change the
    ''' other.
    ''' </summary>
    Private _StateCode As String = ""
    ''' <summary>
    ''' PinCode is a String, so leading zeros are kept and no numeric or length check is made.
    ''' </summary>
    Private _PinCode As String = ""
    Private _District As String = ""
    Private _Country As String = ""
    Private _Designation As String = ""
    ''' <summary>
    ''' Assigning Nothing to a DateTime yields DateTime.MinValue, so an appointment date that was
    ''' never set reads as MinValue rather than as an empty value; callers that need "unset" must
    ''' test for MinValue.
    ''' </summary>
    Private _Date_of_Appointment As DateTime = Nothing
    ''' <summary>
    ''' Held as free text rather than Boolean, so any string is accepted and readers must agree on
    ''' the values used.
    ''' </summary>
    Private _Whether_DSC_Registered As String = ""
    ''' <summary>
    ''' The same MinValue default applies when no DSC expiry is stored.
    ''' </summary>
    Private _Expiry_Date_of_DSC As DateTime = Nothing
    ''' <summary>
    ''' The Fa_ name parts are a second, separate set of first, middle and last names, with the same
    ''' empty-string defaults as the signatory's own.
    ''' </summary>
    Private _Fa_First_Name As String = ""
    Private _Fa_Middle_Name As String = ""
    Private _Fa_Last_Name As String = ""
    Private _Date_of_Birth As DateTime = Nothing
    Private _Email As String = ""
    Private _Phone As String = ""

    Public Property DIN_DPIN_PAN() As String
        Get
            Return _DIN_DPIN_PAN
        End Get
        Set(ByVal Value As String)
            _DIN_DPIN_PAN = Value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared in lower case, but Visual Basic names are case-insensitive, so callers may write
    ''' phone or Phone; either reads and writes _Phone.
    ''' </summary>
    Public Property phone() As String
        Get
            Return _Phone
        End Get
        Set(ByVal Value As String)
            _Phone = Value
        End Set
    End Property
    Public Property First_Name() As String
        Get
            Return _First_Name
        End Get
        Set(ByVal Value As String)
            _First_Name = Value
        End Set
    End Property

    Public Property Middle_Name() As String
        Get
            Return _Middle_Name
        End Get
        Set(ByVal Value As String)
            _Middle_Name = Value
        End Set
    End Property

    Public Property Last_Name() As String
        Get
            Return _Last_Name
        End Get
        Set(ByVal Value As String)
            _Last_Name = Value
        End Set
    End Property

    Public Property Pan_No() As String
        Get
            Return _Pan_No
        End Get
        Set(ByVal Value As String)
            _Pan_No = Value
        End Set
    End Property

    Public Property Present_Residential_Address() As String
        Get
            Return _Present_Residential_Address
        End Get
        Set(ByVal Value As String)
            _Present_Residential_Address = Value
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

    ''' <summary>
    ''' Spelled CIty as it stands; Visual Basic resolves City to this same member.
    ''' </summary>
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

    Public Property StateCode() As String
        Get
            Return _StateCode
        End Get
        Set(ByVal Value As String)
            _StateCode = Value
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


    Public Property Designation() As String
        Get
            Return _Designation
        End Get
        Set(ByVal Value As String)
            _Designation = Value
        End Set
    End Property

    Public Property Date_of_Appointment() As DateTime
        Get
            Return _Date_of_Appointment
        End Get
        Set(ByVal Value As DateTime)
            _Date_of_Appointment = Value
        End Set
    End Property

    Public Property Whether_DSC_Registered() As String
        Get
            Return _Whether_DSC_Registered
        End Get
        Set(ByVal Value As String)
            _Whether_DSC_Registered = Value
        End Set
    End Property

    Public Property Expiry_Date_of_DSC() As DateTime
        Get
            Return _Expiry_Date_of_DSC
        End Get
        Set(ByVal Value As DateTime)
            _Expiry_Date_of_DSC = Value
        End Set
    End Property

    Public Property Fa_First_Name() As String
        Get
            Return _Fa_First_Name
        End Get
        Set(ByVal Value As String)
            _Fa_First_Name = Value
        End Set
    End Property

    Public Property Fa_Middle_Name() As String
        Get
            Return _Fa_Middle_Name
        End Get
        Set(ByVal Value As String)
            _Fa_Middle_Name = Value
        End Set
    End Property

    Public Property Fa_Last_Name() As String
        Get
            Return _Fa_Last_Name
        End Get
        Set(ByVal Value As String)
            _Fa_Last_Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Date_of_Birth also reads DateTime.MinValue when never assigned.
    ''' </summary>
    Public Property Date_of_Birth() As DateTime
        Get
            Return _Date_of_Birth
        End Get
        Set(ByVal Value As DateTime)
            _Date_of_Birth = Value
        End Set
    End Property
End Class
