' The voucher data layer Vouchers_BLL calls (written from its callers): it reads and writes the company
' database's Vouchers and VoucherDetail tables through the Jet stand-in. The database is the file cachePath
' names, or else RemoteObject.DataBasePath.
Imports System.Data
Imports Brasatia.CGST.ENTITY

Namespace Brasatia.CGST.DALC

    ''' <summary>
    ''' Hands out data-layer objects. DataBasePath is shared by every Vouchers_DALC through Open and
    ''' is used whenever a call passes an empty cachePath.
    ''' </summary>
    Public Class RemoteObject
        ''' <summary>The company .mdb the data layer works on when no cache path is given.</summary>
        Public Shared DataBasePath As String = ""

        ''' <summary>
        ''' Each read of this property makes a new Vouchers_DALC. The class has no fields, so
        ''' separate instances behave alike and work on whatever file Open picks.
        ''' </summary>
        Public ReadOnly Property Vouchers_DALC_Object As Vouchers_DALC
            Get
                Return New Vouchers_DALC()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' As a MarshalByRefObject it can be reached by reference across remoting boundaries, so a
    ''' caller may hold a proxy and its calls then run where the object lives. Each public method
    ''' opens its own connection. Database exceptions are caught and their message is handed back
    ''' through errorMessage, which is left untouched when the call succeeds.
    ''' </summary>
    Public Class Vouchers_DALC
        Inherits MarshalByRefObject

        ''' <summary>
        ''' An empty cachePath falls back to RemoteObject.DataBasePath. The connection is returned
        ''' already open, and the caller must dispose it; each caller here does so with Using.
        ''' </summary>
        Private Function Open(ByVal cachePath As String) As OleDbConnection
            Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & If(cachePath <> "", cachePath, RemoteObject.DataBasePath))
            con.Open()
            Return con
        End Function

        ''' <summary>
        ''' Runs a query and returns its result set. If the failure comes before the adapter fills
        ''' anything, the DataSet comes back with no tables, so callers must check Tables.Count
        ''' before reading Tables(0).
        ''' </summary>
        Private Function Fill(ByVal sql As String, ByVal cachePath As String, ByRef errorMessage As String, ByVal ParamArray values() As Object) As DataSet
            Dim ds As New DataSet
            Try
                Using con = Open(cachePath)
                    Dim cmd As New OleDbCommand(sql, con)
                    ' OLE DB binds parameters by position, not by name. The values must therefore
                    ' come in the same order as the ? marks in the SQL.
                    For Each v In values : cmd.Parameters.AddWithValue("?", v) : Next
                    Dim da As New OleDbDataAdapter(cmd)
                    da.Fill(ds)
                End Using
            Catch ex As Exception
                errorMessage = ex.Message
            End Try
            Return ds
        End Function

        ''' <summary>
        ''' Runs one statement on an already open connection, inside tr when one is given, and
        ''' returns the affected-row count. It does not catch exceptions, so a failure jumps to the
        ''' caller's Catch before any Commit.
        ''' </summary>
        Private Function Exec(ByVal con As OleDbConnection, ByVal tr As OleDbTransaction, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Dim cmd As New OleDbCommand(sql, con, tr)
            For Each v In values : cmd.Parameters.AddWithValue("?", v) : Next
            Return cmd.ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' Writes a voucher head and all its detail lines in one transaction. A new voucher gets
        ''' the highest Id plus 1, while an update rewrites the head and replaces its lines. Returns
        ''' the voucher Id, or 0 with errorMessage set.
        ''' </summary>
        Private Function Save(ByVal v As Vouchers, ByVal dr As List(Of DBLedgerEntry), ByVal cr As List(Of CrLedgerEntry), ByVal isNew As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As Integer
            Try
                Using con = Open(cachePath)
                    ' Every statement below runs in this transaction and nothing is committed
                    ' before tr.Commit. A failure part-way leaves the transaction uncommitted, and
                    ' disposing the connection rolls it back.
                    Dim tr = con.BeginTransaction()
                    If isNew Then
                        ' Max(Id) of an empty table is Null; & "" turns it into "" and Val("") is
                        ' 0, so the first voucher gets Id 1. A highest Id of 41 gives 42. The Id
                        ' is stored back into v, so the caller's object carries it.
                        v.ID = CInt(Val(New OleDbCommand("Select Max(Id) from Vouchers", con, tr).ExecuteScalar() & "")) + 1
                        ' DelFlag is written as 0 so the new row is visible to this class's
                        ' queries, each of which filters on DelFlag=0.
                        Exec(con, tr, "Insert into Vouchers (Id, VoucherType, VoucherDate, Description, CreatedbyUserID, CreationDate, LastModifiedUserID, LastModifieddate, Flag_C1, Flag_C2, DelFlag) values (?,?,?,?,?,?,?,?,?,?,0)",
                             v.ID, v.VoucherType, v.VoucherDate, v.Description, v.CreatedbyUserID, v.CreationDate, v.LastModifiedUserID, v.LastModifieddate, v.Flag_C1, v.Flag_C2)
                    Else
                        ' Parameters follow the ? marks, so the Id comes last because it belongs
                        ' to the WHERE clause. CreatedbyUserID and CreationDate keep their stored
                        ' values.
                        Exec(con, tr, "Update Vouchers set VoucherType=?, VoucherDate=?, Description=?, LastModifiedUserID=?, LastModifieddate=?, Flag_C1=?, Flag_C2=? where Id=?",
                             v.VoucherType, v.VoucherDate, v.Description, v.LastModifiedUserID, v.LastModifieddate, v.Flag_C1, v.Flag_C2, v.ID)
                        ' The old lines are removed outright, not flagged, and the lists are
                        ' reinserted with new Ids. Any ReconDate stored on the old lines is
                        ' therefore replaced by 0.
                        Exec(con, tr, "Delete from VoucherDetail where VoucherID=?", v.ID)
                    End If
                    ' Detail Ids continue from the table's highest Id across both lists. With a
                    ' highest Id of 100, two debit lines and one credit line get 101, 102 and 103.
                    ' An empty table starts from 0, as shown above.
                    Dim id = CInt(Val(New OleDbCommand("Select Max(Id) from VoucherDetail", con, tr).ExecuteScalar() & ""))
                    For Each e In dr
                        id += 1
                        ' Debit lines are stored with DrCr 'D', ReconDate 0 and DelFlag 0.
                        Exec(con, tr, "Insert into VoucherDetail (Id, VoucherID, LedgerID, DrCr, Amount, Flag_N1, Flag_C2, ReconDate, DelFlag) values (?,?,?,'D',?,?,?,0,0)", id, v.ID, e.LedgerID, e.amount, e.Flag_N1, e.Flag_C2)
                    Next
                    For Each e In cr
                        id += 1
                        ' Credit lines are stored the same way but with DrCr 'C'; GetCrDrAmnt
                        ' splits its totals by this letter.
                        Exec(con, tr, "Insert into VoucherDetail (Id, VoucherID, LedgerID, DrCr, Amount, Flag_N1, Flag_C2, ReconDate, DelFlag) values (?,?,?,'C',?,?,?,0,0)", id, v.ID, e.LedgerID, e.amount, e.Flag_N1, e.Flag_C2)
                    Next
                    tr.Commit()
                    ' Returning inside Using still disposes the connection, after the commit.
                    Return v.ID
                End Using
            Catch ex As Exception
                errorMessage = ex.Message
                ' 0 tells the caller the save failed; errorMessage holds the reason.
                Return 0
            End Try
        End Function

        Public Function InsertRecord(ByVal v As Vouchers, ByVal dr As List(Of DBLedgerEntry), ByVal cr As List(Of CrLedgerEntry), ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As Integer
            Return Save(v, dr, cr, True, cachePath, errorMessage)
        End Function

        Public Function UpdateRecord(ByVal v As Vouchers, ByVal dr As List(Of DBLedgerEntry), ByVal cr As List(Of CrLedgerEntry), ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As Integer
            Return Save(v, dr, cr, False, cachePath, errorMessage)
        End Function

        ''' <summary>
        ''' Pairs id(i) with reconDates(i), so reconDates must be at least as long as id. Each
        ''' update stands alone with no transaction, so rows updated before an error stay updated.
        ''' The result is the total number of rows affected up to that point.
        ''' </summary>
        Public Function UpdateReconDates(ByVal id As Integer(), ByVal reconDates As Integer(), ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As Integer
            Try
                Using con = Open(cachePath)
                    For i = 0 To id.Length - 1
                        ' UpdateReconDates here is the function's implicit return variable, which
                        ' adds up the count returned by each update.
                        UpdateReconDates += Exec(con, Nothing, "Update VoucherDetail set ReconDate=? where Id=?", reconDates(i), id(i))
                    Next
                End Using
            Catch ex As Exception
                errorMessage = ex.Message
            End Try
        End Function

        Public Function getledgerdata(ByVal date1 As Integer, ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As DataSet
            ' Returns the detail lines of live vouchers dated up to date1. Dates are yyyyMMdd
            ' numbers, so numeric order matches calendar order. Only the voucher's DelFlag is
            ' tested, and deleteRecord flags head and lines together.
            Return Fill("Select D.* from VoucherDetail D inner join Vouchers V on D.VoucherID=V.Id where V.DelFlag=0 and V.VoucherDate<=?", cachePath, errorMessage, date1)
        End Function

        Public Function getledgerdata1(ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As DataSet
            ' Same as getledgerdata, but with no date limit.
            Return Fill("Select D.* from VoucherDetail D inner join Vouchers V on D.VoucherID=V.Id where V.DelFlag=0", cachePath, errorMessage)
        End Function

        Public Function getRecord(ByVal vouchertyp As String, ByVal logLevel As Integer, ByVal batchSize As Integer, ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As DataSet
            ' Returns every live voucher of one type, in Id order.
            Return Fill("Select * from Vouchers where DelFlag=0 and VoucherType=? order by Id", cachePath, errorMessage, vouchertyp)
        End Function

        Public Function getgstdata(ByVal gstledgerid As Integer, ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As DataSet
            ' Returns the live detail lines posted to one ledger, debit and credit alike.
            Return Fill("Select * from VoucherDetail where DelFlag=0 and LedgerID=?", cachePath, errorMessage, gstledgerid)
        End Function

        ''' <summary>
        ''' Soft delete: the voucher and its lines get DelFlag=1 and stay in the tables, so this
        ''' class's queries stop returning them. Val turns non-numeric text into 0. The two updates
        ''' run without a transaction.
        ''' </summary>
        Public Sub deleteRecord(ByVal voucherid As String, ByVal dateNumber As Integer, ByVal userId As Integer, ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String)
            Try
                Using con = Open(cachePath)
                    Exec(con, Nothing, "Update Vouchers set DelFlag=1, LastModifieddate=?, LastModifiedUserID=? where Id=?", dateNumber, userId, CInt(Val(voucherid)))
                    Exec(con, Nothing, "Update VoucherDetail set DelFlag=1 where VoucherID=?", CInt(Val(voucherid)))
                End Using
            Catch ex As Exception
                errorMessage = ex.Message
            End Try
        End Sub

        ''' <summary>NxtOrPrev 1 moves to the next voucher after id, any other value to the one before it.</summary>
        Public Function GetNextOrPreviousRecord(ByVal SingOrMulti As Integer, ByVal NxtOrPrev As Integer, ByVal Vouchertype As String, ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String, ByVal id As Integer) As DataSet
            ' Next is the lowest Id above id; previous is the highest Id below id. With id 0,
            ' (Id<? or ?=0) holds for every row, so the last voucher of the type comes back. id is
            ' passed twice because each ? takes its own value. For Ids 3, 7 and 9 with id 7, next
            ' gives 9 and previous gives 3.
            Dim ds = If(NxtOrPrev = 1,
                Fill("Select top 1 * from Vouchers where DelFlag=0 and VoucherType=? and Id>? order by Id", cachePath, errorMessage, Vouchertype, id),
                Fill("Select top 1 * from Vouchers where DelFlag=0 and VoucherType=? and (Id<? or ?=0) order by Id desc", cachePath, errorMessage, Vouchertype, id, id))
            ' When a voucher is found, its lines become the DataSet's second table. Callers then
            ' read the head from Tables(0) and the lines from Tables(1).
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim d = Fill("Select * from VoucherDetail where DelFlag=0 and VoucherID=? order by Id", cachePath, errorMessage, ds.Tables(0).Rows(0)("Id"))
                ' A DataTable can belong to only one DataSet at a time, so a copy is added.
                If d.Tables.Count > 0 Then ds.Tables.Add(d.Tables(0).Copy())
            End If
            Return ds
        End Function

        Public Function GetCrDrAmnt(ByVal isOffline As Boolean, ByVal cachePath As String, ByRef errorMessage As String) As DataSet
            ' Totals each ledger's live detail amounts, split by DrCr. A ledger with D 100, D 50
            ' and C 30 gives Debit_Amount 150 and Credit_Amount 30.
            Return Fill("Select LedgerID, Sum(iif(DrCr='D',Amount,0)) as Debit_Amount, Sum(iif(DrCr='C',Amount,0)) as Credit_Amount from VoucherDetail where DelFlag=0 group by LedgerID", cachePath, errorMessage)
        End Function
    End Class
End Namespace
