' Carries one director's summary as seven string properties (identifier, full name, address,
' designation, appointment date, DSC status and DSC expiry) and adds a helper that turns database
' nulls into empty strings or zeros. The fields have no initializers, so each property reads
' Nothing until set. Both dates are held as text rather than DateTime.
Imports System

Public Class DirectorRecord

    Private _DIN__DPIN__PAN As String
    Private _FullName As String
    Private _PRESENTRESIDENTIALADDRESS As String
    Private _DESIGNATION As String
    Private _DateOfAppointment As String
    Private _Is_DSC_Registered As String
    Private _Expiry_Date_of_DSC As String

    Public Property Din_Dpin_Pan() As String
        Get
            Return _DIN__DPIN__PAN
        End Get
        Set(ByVal Value As String)
            _DIN__DPIN__PAN = Value
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return _FullName
        End Get
        Set(ByVal Value As String)
            _FullName = Value
        End Set
    End Property

    Public Property PRESENTRESIDENTIALADDRESS() As String
        Get
            Return _PRESENTRESIDENTIALADDRESS
        End Get
        Set(ByVal Value As String)
            _PRESENTRESIDENTIALADDRESS = Value
        End Set
    End Property

    Public Property DESIGNATION() As String
        Get
            Return _DESIGNATION
        End Get
        Set(ByVal Value As String)
            _DESIGNATION = Value
        End Set
    End Property


    Public Property DateOfAppointment() As String
        Get
            Return _DateOfAppointment
        End Get
        Set(ByVal Value As String)
            _DateOfAppointment = Value
        End Set
    End Property

    Public Property Is_DSC_Registered() As String
        Get
            Return _Is_DSC_Registered
        End Get
        Set(ByVal Value As String)
            _Is_DSC_Registered = Value
        End Set
    End Property


    Public Property Expiry_Date_of_DSC() As String
        Get
            Return _Expiry_Date_of_DSC
        End Get
        Set(ByVal Value As String)
            _Expiry_Date_of_DSC = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps a possibly missing database value to a usable one, choosing the branch by ConvertType
    ''' compared case-insensitively through UCase. The result is typed Object, so callers cast it,
    ''' and no instance state is read.
    ''' </summary>
    Public Function DBNullConvert(ByVal Value As Object, ByVal ConvertType As String) As Object
        If UCase(ConvertType) = UCase("String") Then
            If Value Is Nothing Then
                Return ""
            Else
                If Value Is DBNull.Value Then
                    Return ""
                Else
                    Return CStr(Value)
                End If
            End If
        ElseIf UCase(ConvertType) = UCase("Integer") Or UCase(ConvertType) = UCase("Int") Then
            If Value Is Nothing Then
                Return 0
            Else
                If Value Is DBNull.Value Then
                    Return 0
                Else
                    Return CInt(Value)
                End If
            End If

        End If
        ' Reached for any other ConvertType, such as "Date", so the value is dropped and Nothing
        ' is returned.
        Return Nothing
    End Function

End Class
