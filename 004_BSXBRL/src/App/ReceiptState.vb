' Stores the current receipt's text fields behind nine public String properties, together with
' private counters, row arrays and decimal totals. Being a module, it keeps one application-wide
' copy, and each setter overwrites the stored value with no validation. Initialization happens in
' declaration order the first time the module is touched; if ManifestKeyHolder, ManifestDataHolder
' or the RemoteServer constructor throws then, every later access raises
' TypeInitializationException.
Imports BSXBRL
Namespace Global.App
Module ReceiptState
    ''' <summary>
    ''' Because no backing field is initialized, every getter returns Nothing until its setter runs;
    ''' Nothing and empty strings are kept exactly as assigned.
    ''' </summary>
    Public Property ReceiptNumber As String
        Get
            Return receiptNumberValue
        End Get
        Set(value As String)
            receiptNumberValue = value
        End Set
    End Property
    Public Property ReceiptStatus As String
        Get
            Return receiptStatusValue
        End Get
        Set(value As String)
            receiptStatusValue = value
        End Set
    End Property
    Public Property ReceiptOwner As String
        Get
            Return receiptOwnerValue
        End Get
        Set(value As String)
            receiptOwnerValue = value
        End Set
    End Property
    Public Property ReceiptRegion As String
        Get
            Return receiptRegionValue
        End Get
        Set(value As String)
            receiptRegionValue = value
        End Set
    End Property
    Public Property ReceiptCategory As String
        Get
            Return receiptCategoryValue
        End Get
        Set(value As String)
            receiptCategoryValue = value
        End Set
    End Property
    Public Property ReceiptGroup As String
        Get
            Return receiptGroupValue
        End Get
        Set(value As String)
            receiptGroupValue = value
        End Set
    End Property
    Public Property ReceiptType As String
        Get
            Return receiptTypeValue
        End Get
        Set(value As String)
            receiptTypeValue = value
        End Set
    End Property
    Public Property ReceiptCode As String
        Get
            Return receiptCodeValue
        End Get
        Set(value As String)
            receiptCodeValue = value
        End Set
    End Property
    Public Property ReceiptDate As String
        Get
            Return receiptDateValue
        End Get
        Set(value As String)
            receiptDateValue = value
        End Set
    End Property

    Private recordCount As Integer = ManifestKeyHolder.GetInt(757740), receiptDateValue As String, receiptCodeValue As String, receiptTypeValue As String, receiptGroupValue As String, receiptCategoryValue As String, receiptRegionValue As String, receiptOwnerValue As String, noteText As String
    Private pageIndex As Integer = ManifestKeyHolder.GetInt(757744), receiptNumberValue As String
    ''' <summary>
    ''' InvoiceState and ProfileState each declare a Public DefaultTermCode from the same GetString2
    ''' call, so this one must be referenced as ReceiptState.DefaultTermCode. Each is an independent
    ''' field, and reassigning one leaves the others as they were.
    ''' </summary>
    Public DefaultTermCode As String = ManifestDataHolder.GetString2(772168)
    ''' <summary>
    ''' Constructs a RemoteServer for this module alone when it initializes; the opening and closing
    ''' totals start at zero.
    ''' </summary>
    Private receiptStatusValue As String, server As New RemoteClass.RemoteServer, remarkText As String, openingTotal As Decimal = 0, closingTotal As Decimal = 0
    Private debitRows As DataRow(), creditRows As DataRow(), openingRows As DataRow(), closingRows As DataRow(), debitAmount As Decimal, creditAmount As Decimal, balanceTotal As Decimal = 0, balanceAmount As Decimal, taxAmount As Decimal, netAmount As Decimal
End Module
End Namespace
