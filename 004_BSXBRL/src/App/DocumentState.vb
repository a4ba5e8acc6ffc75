' Stores document-level text values behind nine public String properties, alongside private
' counters, row arrays and decimal totals. Because they live in a module, there is one copy for
' the whole application, and a value persists until some caller overwrites it. Each property reads
' and writes its own backing field with no checks. Fields initialize in declaration order when the
' module is first used; if ManifestKeyHolder, ManifestDataHolder or the RemoteServer constructor
' throws at that point, every later access to the module fails with TypeInitializationException.
Imports BSXBRL
Namespace Global.App
Module DocumentState
    ''' <summary>
    ''' The backing fields below have no initializer, so each getter returns Nothing until its
    ''' setter runs; Nothing and empty strings are stored exactly as given.
    ''' </summary>
    Public Property FilterText As String
        Get
            Return filterTextValue
        End Get
        Set(value As String)
            filterTextValue = value
        End Set
    End Property
    Public Property SortOrder As String
        Get
            Return sortOrderValue
        End Get
        Set(value As String)
            sortOrderValue = value
        End Set
    End Property
    Public Property StatusText As String
        Get
            Return statusTextValue
        End Get
        Set(value As String)
            statusTextValue = value
        End Set
    End Property
    Public Property OwnerName As String
        Get
            Return ownerNameValue
        End Get
        Set(value As String)
            ownerNameValue = value
        End Set
    End Property
    Public Property RegionCode As String
        Get
            Return regionCodeValue
        End Get
        Set(value As String)
            regionCodeValue = value
        End Set
    End Property
    Public Property CategoryName As String
        Get
            Return categoryNameValue
        End Get
        Set(value As String)
            categoryNameValue = value
        End Set
    End Property
    Public Property TypeCode As String
        Get
            Return typeCodeValue
        End Get
        Set(value As String)
            typeCodeValue = value
        End Set
    End Property
    Public Property GroupName As String
        Get
            Return groupNameValue
        End Get
        Set(value As String)
            groupNameValue = value
        End Set
    End Property
    Public Property ReferenceNumber As String
        Get
            Return referenceNumberValue
        End Get
        Set(value As String)
            referenceNumberValue = value
        End Set
    End Property

    Private recordCount As Integer = ManifestKeyHolder.GetInt(733280), referenceNumberValue As String, filterTextValue As String, groupNameValue As String, typeCodeValue As String, categoryNameValue As String, regionCodeValue As String, ownerNameValue As String, statusTextValue As String, noteText As String
    Private pageIndex As Integer = ManifestKeyHolder.GetInt(733284), selectedRows As DataRow()
    ''' <summary>
    ''' Public, so any code in namespace App can read or reassign it without qualification; it
    ''' starts as whatever ManifestDataHolder.GetString2 returns for 766364.
    ''' </summary>
    Public DefaultCurrencyCode As String = ManifestDataHolder.GetString2(766364)
    ''' <summary>
    ''' A RemoteServer is constructed here during module initialization; openingTotal and
    ''' closingTotal start at zero, which is also the Decimal default.
    ''' </summary>
    Private sortOrderValue As String, server As New RemoteClass.RemoteServer, remarkText As String, openingTotal As Decimal = 0, closingTotal As Decimal = 0
    Private debitRows As DataRow(), creditRows As DataRow(), openingRows As DataRow(), closingRows As DataRow(), debitAmount As Decimal, creditAmount As Decimal, balanceTotal As Decimal = 0, balanceAmount As Decimal, taxAmount As Decimal, netAmount As Decimal
End Module
End Namespace
