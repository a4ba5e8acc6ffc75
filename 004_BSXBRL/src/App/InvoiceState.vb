' Stores the current invoice's text fields behind nine public String properties, with private
' counters, row arrays and decimal totals beside them. Being a module, it holds one copy shared by
' the whole application, and each setter simply replaces the stored value. Fields initialize in
' declaration order on first use of the module, so an exception from ManifestKeyHolder,
' ManifestDataHolder or the RemoteServer constructor makes every later access fail with
' TypeInitializationException.
Imports BSXBRL
Namespace Global.App
Module InvoiceState
    ''' <summary>
    ''' None of the backing fields has an initializer, so every getter returns Nothing until its
    ''' setter has run, and setters store Nothing or empty strings unchanged.
    ''' </summary>
    Public Property InvoiceNumber As String
        Get
            Return invoiceNumberValue
        End Get
        Set(value As String)
            invoiceNumberValue = value
        End Set
    End Property
    Public Property InvoiceStatus As String
        Get
            Return invoiceStatusValue
        End Get
        Set(value As String)
            invoiceStatusValue = value
        End Set
    End Property
    Public Property InvoiceOwner As String
        Get
            Return invoiceOwnerValue
        End Get
        Set(value As String)
            invoiceOwnerValue = value
        End Set
    End Property
    Public Property InvoiceRegion As String
        Get
            Return invoiceRegionValue
        End Get
        Set(value As String)
            invoiceRegionValue = value
        End Set
    End Property
    Public Property InvoiceCategory As String
        Get
            Return invoiceCategoryValue
        End Get
        Set(value As String)
            invoiceCategoryValue = value
        End Set
    End Property
    Public Property InvoiceGroup As String
        Get
            Return invoiceGroupValue
        End Get
        Set(value As String)
            invoiceGroupValue = value
        End Set
    End Property
    Public Property InvoiceType As String
        Get
            Return invoiceTypeValue
        End Get
        Set(value As String)
            invoiceTypeValue = value
        End Set
    End Property
    Public Property InvoiceCode As String
        Get
            Return invoiceCodeValue
        End Get
        Set(value As String)
            invoiceCodeValue = value
        End Set
    End Property
    Public Property InvoiceDate As String
        Get
            Return invoiceDateValue
        End Get
        Set(value As String)
            invoiceDateValue = value
        End Set
    End Property

    Private recordCount As Integer = ManifestKeyHolder.GetInt(760760), invoiceDateValue As String, invoiceCodeValue As String, invoiceTypeValue As String, invoiceGroupValue As String, invoiceCategoryValue As String, invoiceRegionValue As String, invoiceOwnerValue As String, noteText As String
    Private pageIndex As Integer = ManifestKeyHolder.GetInt(760764), invoiceNumberValue As String
    ''' <summary>
    ''' ProfileState and ReceiptState each declare a Public DefaultTermCode filled by the same
    ''' GetString2 call, so code in App must qualify this one as InvoiceState.DefaultTermCode. The
    ''' three are separate fields, and assigning one leaves the others unchanged.
    ''' </summary>
    Public DefaultTermCode As String = ManifestDataHolder.GetString2(772168)
    ''' <summary>
    ''' This module constructs its own RemoteServer at initialization, separate from the ones
    ''' created by the other modules. Both totals start at zero.
    ''' </summary>
    Private invoiceStatusValue As String, server As New RemoteClass.RemoteServer, remarkText As String, openingTotal As Decimal = 0, closingTotal As Decimal = 0
    Private debitRows As DataRow(), creditRows As DataRow(), openingRows As DataRow(), closingRows As DataRow(), debitAmount As Decimal, creditAmount As Decimal, balanceTotal As Decimal = 0, balanceAmount As Decimal, taxAmount As Decimal, netAmount As Decimal
End Module
End Namespace
