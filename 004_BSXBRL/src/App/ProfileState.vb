' Stores an account's contact details behind nine public String properties, with private counters,
' row arrays and decimal totals beside them. Being a module, it holds one shared copy for the
' application, and values remain until overwritten. Initializers run in declaration order on first
' use; a failure in any of them leaves the module unusable, with later accesses raising
' TypeInitializationException.
Imports BSXBRL
Namespace Global.App
Module ProfileState
    ''' <summary>
    ''' The backing fields start as Nothing, so each property reads Nothing until assigned; setters
    ''' store whatever they receive, including Nothing.
    ''' </summary>
    Public Property AccountName As String
        Get
            Return accountNameValue
        End Get
        Set(value As String)
            accountNameValue = value
        End Set
    End Property
    Public Property Contact As String
        Get
            Return contactValue
        End Get
        Set(value As String)
            contactValue = value
        End Set
    End Property
    Public Property Phone As String
        Get
            Return phoneValue
        End Get
        Set(value As String)
            phoneValue = value
        End Set
    End Property
    Public Property Address As String
        Get
            Return addressValue
        End Get
        Set(value As String)
            addressValue = value
        End Set
    End Property
    Public Property City As String
        Get
            Return cityValue
        End Get
        Set(value As String)
            cityValue = value
        End Set
    End Property
    Public Property Province As String
        Get
            Return provinceValue
        End Get
        Set(value As String)
            provinceValue = value
        End Set
    End Property
    Public Property PostalCode As String
        Get
            Return postalCodeValue
        End Get
        Set(value As String)
            postalCodeValue = value
        End Set
    End Property
    Public Property Country As String
        Get
            Return countryValue
        End Get
        Set(value As String)
            countryValue = value
        End Set
    End Property
    Public Property Nickname As String
        Get
            Return nicknameValue
        End Get
        Set(value As String)
            nicknameValue = value
        End Set
    End Property

    Private recordCount As Integer = ManifestKeyHolder.GetInt(736332), nicknameValue As String, countryValue As String, postalCodeValue As String, provinceValue As String, cityValue As String, addressValue As String, phoneValue As String, noteText As String
    Private pageIndex As Integer = ManifestKeyHolder.GetInt(736336), accountNameValue As String
    ''' <summary>
    ''' Shares its name and its GetString2(772168) source with InvoiceState and ReceiptState, so
    ''' callers in App must write ProfileState.DefaultTermCode. Changing it does not affect the
    ''' other two.
    ''' </summary>
    Public DefaultTermCode As String = ManifestDataHolder.GetString2(772168)
    ''' <summary>
    ''' A separate RemoteServer instance is built for this module during initialization.
    ''' openingTotal and closingTotal begin at zero.
    ''' </summary>
    Private contactValue As String, server As New RemoteClass.RemoteServer, remarkText As String, openingTotal As Decimal = 0, closingTotal As Decimal = 0
    Private debitRows As DataRow(), creditRows As DataRow(), openingRows As DataRow(), closingRows As DataRow(), debitAmount As Decimal, creditAmount As Decimal, balanceTotal As Decimal = 0, balanceAmount As Decimal, taxAmount As Decimal, netAmount As Decimal
End Module
End Namespace
