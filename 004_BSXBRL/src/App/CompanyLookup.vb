' Holds plain data shapes for a company lookup, with no logic of their own. A LookupResult wraps a
' CompanyDetails, which pairs one CompanyRecord with a list of DirectorRecord entries, and adds a
' success flag and an error message. ApiResponse separately carries a string payload, status code,
' key and error data.
Imports BSXBRL
Namespace Global.App
Module CompanyLookup
#Region "MCASays"

    Public Class CompanyRecord
        Public Property CIN As String
        Public Property company As String
        Public Property companyType As String
        Public Property classOfCompany As String
        ''' <summary>
        ''' Every field here is String, including the capital amounts, so any numeric parsing is
        ''' left to the caller.
        ''' </summary>
        Public Property authorisedCapital As String
        Public Property paidUpCapital As String
        Public Property rocName As String
        Public Property addressType As String
        Public Property District As String
        Public Property City As String
        Public Property state As String
        Public Property country As String
        Public Property postalCode As String
        Public Property streetAddress As String
    End Class

    Public Class DirectorRecord
        Public Property DIN As String
        Public Property PAN As String
        Public Property FirstName As String
        Public Property MiddleName As String
        Public Property LastName As String
        Public Property Role As String
        Public Property DirectorCin As String
        Public Property designation As String
        Public Property DateOfBirth As String
    End Class

    Public Class CompanyDetails
        Public Property companyData As CompanyRecord
        ''' <summary>
        ''' This list is not initialised, so it stays Nothing until it is assigned.
        ''' </summary>
        Public Property directorData As List(Of DirectorRecord)
    End Class

    Public Class LookupResult
        ''' <summary>
        ''' Nothing here keeps Success consistent with Data2 or ErrorMessage, so callers must check
        ''' each one.
        ''' </summary>
        Public Property Data2 As CompanyDetails
        Public Property Success As Boolean
        Public Property ErrorMessage As String
    End Class

    Public Class ApiResponse
        Public Property Data As String
        ''' <summary>
        ''' Errors is typed Object and stored in mErrors, so it accepts any value, including
        ''' Nothing.
        ''' </summary>
        Public Property Errors() As Object
            Get
                Return mErrors
            End Get
            Set(ByVal value As Object)
                mErrors = value
            End Set
        End Property

        Private mErrors As Object
        Public Property Status As Integer
        Public Property UniqueKey As String
        Public Property ErrorMsg As String
    End Class

#End Region 'MCASays

End Module
End Namespace
