' Forwards voucher operations to a voucher data-access object obtained through RemoteObject,
' adding AppSettings values such as IsOffline and CachePath to each call. Every method follows the
' same pattern. It creates a RemoteObject and takes its Vouchers_DALC_Object into obj_DALC. It
' then calls the matching method, passing errorMessage ByRef so the data layer can report
' problems, and drops both references. Insert and update read the voucher from the public
' obj_Vouchers field, so callers fill that field first. Exceptions are caught locally, so a
' failure shows up as a default return value rather than a thrown error.
Imports System.Data.OleDb
Imports Brasatia.CGST.ENTITY
Imports Brasatia.CGST.DALC
Imports App

Public Class Vouchers_BLL

    ''' <summary>
    ''' Holds the data-access object only during a single call; each method assigns it fresh and
    ''' sets it back to Nothing afterwards.
    ''' </summary>
    Dim obj_DALC As Vouchers_DALC
    ''' <summary>
    ''' Voucher header used by InsertRecord and UpdateRecord; created once with this instance and
    ''' reused, so earlier values remain until the caller overwrites them.
    ''' </summary>
    Public obj_Vouchers As New Vouchers

    ''' <summary>
    ''' For Insert Record
    ''' </summary>
    Public Function InsertRecord(ByVal objlistDBLedger As List(Of DBLedgerEntry), ByVal objlistCrLedgerEntry As List(Of CrLedgerEntry), ByRef errorMessage As String) As Int32
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            ' The ledger lists are sent together with obj_Vouchers. If anything throws, the empty
            ' catch leaves the result at 0 and does not touch errorMessage.
            InsertRecord = obj_DALC.InsertRecord(obj_Vouchers, objlistDBLedger, objlistCrLedgerEntry, AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' For Update Record
    ''' </summary>
    Public Function UpdateRecord(ByVal objlistDBLedger As List(Of DBLedgerEntry), ByVal objlistCrLedgerEntry As List(Of CrLedgerEntry), ByRef errorMessage As String) As Int32
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            UpdateRecord = obj_DALC.UpdateRecord(obj_Vouchers, objlistDBLedger, objlistCrLedgerEntry, AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' For UpdateReconDate Record
    ''' </summary>
    Public Function UpdateReconDates(ByVal id As Integer(), ByVal reconDates As Integer(), ByRef errorMessage As String) As Int32
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            ' Both arrays are forwarded unchanged; no length or pairing check is made at this
            ' layer.
            UpdateReconDates = obj_DALC.UpdateReconDates(id, reconDates, AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function

    Public Function getledgerdata(ByVal date1 As Integer, ByRef errorMessage As String) As DataSet
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            ' On an exception the result stays Nothing, so callers should check for a missing
            ' DataSet as well as errorMessage.
            getledgerdata = obj_DALC.getledgerdata(date1, AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function

    Public Function getRecord(ByVal vouchertyp As String, ByRef errorMessage As String) As DataSet
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            ' Unlike the other reads, this one also forwards LogLevel and BatchSize from
            ' AppSettings.
            getRecord = obj_DALC.getRecord(vouchertyp, AppSettings.LogLevel, AppSettings.BatchSize, AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function
    Public Function getledgerdata1(ByRef errorMessage As String) As DataSet
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            getledgerdata1 = obj_DALC.getledgerdata1(AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function

    Public Sub deleteRecord(ByVal voucherid As String, ByRef errorMessage As String)
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            ' The current date is turned into a number by DateToNumber before being sent, along
            ' with QueueLength.
            obj_DALC.deleteRecord(voucherid, WebControlCS.UtilHelper.DateToNumber(CurrentDate), AppSettings.QueueLength, AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
            ' This is the only method here that copies an exception's message into errorMessage;
            ' the others leave it as the data layer set it.
            errorMessage = ex.Message
        End Try
    End Sub

    Public Function getgstdata(ByVal gstledgerid As Integer, ByRef errorMessage As String) As DataSet
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            getgstdata = obj_DALC.getgstdata(gstledgerid, AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function

    Public Function GetNextOrPreviousRecord(ByVal SingOrMulti As Integer, ByVal NxtOrPrev As Integer, ByVal Vouchertype As String, ByRef errorMessage As String, Optional id As Integer = 0) As DataSet
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            ' id defaults to 0 when omitted and is forwarded as the final argument.
            GetNextOrPreviousRecord = obj_DALC.GetNextOrPreviousRecord(SingOrMulti, NxtOrPrev, Vouchertype, AppSettings.IsOffline, AppSettings.CachePath, errorMessage, id)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function


    Public Function GetCrDrAmnt(ByRef errorMessage As String) As DataSet
        Try
            Dim rem_object As New RemoteObject
            obj_DALC = rem_object.Vouchers_DALC_Object
            GetCrDrAmnt = obj_DALC.GetCrDrAmnt(AppSettings.IsOffline, AppSettings.CachePath, errorMessage)
            obj_DALC = Nothing
            rem_object = Nothing
        Catch ex As Exception
        End Try
    End Function

End Class
