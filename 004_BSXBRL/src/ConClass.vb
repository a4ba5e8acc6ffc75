Imports System.Data.OleDb
Imports App

''' <summary>
''' Wraps one OleDb connection and at most one transaction. A connection string must first be
''' registered through a Create method; the constructor only looks one up by name.
''' </summary>
Public Class ConClass


    Private con As OleDbConnection
    Private trans As OleDbTransaction
    Private StrConString As String = ""
    ''' <summary>
    ''' Shared by every instance, so a string registered once is visible to all later ConClass
    ''' objects in the process.
    ''' </summary>
    Private Shared SavedConStrings As Hashtable = New Hashtable()
    ''' <summary>
    ''' Sets CommandTimeOut Property
    ''' </summary>
    ''' <value>Integer Valued property</value>
    Public WriteOnly Property CommandTimeOut() As Integer
        Set(ByVal value As Integer)
            CMDTimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' Zero means ExecuteNonQuery and ExecuteScalar wait without limit unless CommandTimeOut is
    ''' set.
    ''' </summary>
    Private CMDTimeOut As Integer = 0

    ''' <summary>
    ''' Identifies connection
    ''' </summary>
    Public ReadOnly Property IsConnectionExist() As Boolean
        Get
            Return ConnExist
        End Get
    End Property
    Private ConnExist As Boolean = False

    Public Sub New(ByVal DatabaseName As String, Optional ByVal ff As String = "")
        Try
            ' An empty ff falls back to AppSettings.ConnectionString as the name prefix.
            If StrComp(ff, "") = 0 Then
                ff = AppSettings.ConnectionString
            End If
            ' The lookup name is prefix_DatabaseName. For example, ff "C:\data" and DatabaseName
            ' "gst" give "C:\data_gst", which matches CreateAccessConnectionNew("C:\data", "gst").
            StrConString = GetConnectionString(ff & "_" & DatabaseName)
            ' GetConnectionString returns an empty string, not Nothing, when no name matches, so
            ' the length test decides.
            If StrConString Is Nothing Or Len(StrConString) < 1 Then
                ConnExist = False
            Else
                ConnExist = True
            End If
        Catch ex As Exception
            ConnExist = False
            WriteErrorToLog(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Identifies the transaction
    ''' </summary>
    Public ReadOnly Property TransactionStarted() As Boolean
        Get
            Return TranStarted
        End Get
    End Property
    Private TranStarted As Boolean = False

    ''' <summary>
    ''' Identifies the connection is open or close
    ''' </summary>
    Public ReadOnly Property ConOpened() As Boolean
        Get
            Return ConnOpened
        End Get
    End Property
    Private ConnOpened As Boolean = False

    ''' <summary>
    ''' This function opens a sql connection
    ''' </summary>
    ''' <returns>Function Returns False if error is occured</returns>
    ''' <remarks>Open Database Connection</remarks>
    Public Function Open() As Boolean
        Dim Result As Boolean = False
        If Len(StrConString) > 0 Then
            Try
                ' The connection is built anew on each call. When no string was found, False is
                ' returned without trying.
                con = New OleDbConnection(StrConString)
                con.Open()
                Result = True
            Catch ex As Exception
                WriteErrorToLog(ex.ToString())
            End Try
        End If
        ConnOpened = Result
        Return Result
    End Function

    ''' <summary>
    ''' This function begins the transaction
    ''' </summary>
    ''' <returns>boolean value</returns>
    Public Function BeginTransaction() As Boolean
        Dim tran As Boolean = False
        Try
            If ConnOpened = True Then
                ' A transaction is begun only on an opened connection. If beginning it fails,
                ' TranStarted stays False.
                trans = con.BeginTransaction()
                tran = True
            Else
                tran = False
            End If
        Catch ex As Exception
            WriteErrorToLog(ex.ToString())
        End Try
        TranStarted = tran
        Return tran
    End Function

    ''' <summary>
    ''' This function commits the transaction
    ''' </summary>
    ''' <returns>True : Success,False : Failure</returns>
    Public Function Commit() As Boolean
        Dim comt As Boolean = False
        Try
            If ConnOpened = True Then
                'We  commit it only  if it  if opened
                If TransactionStarted = True Then
                    'T is opened
                    Try

                        trans.Commit()

                        ' The flag clears only after a successful commit, so a failed commit still
                        ' lets RollBack run.
                        TranStarted = False
                        comt = True
                    Catch ex As Exception
                        WriteErrorToLog(ex.ToString())
                    End Try
                End If
            Else
                comt = False
            End If

        Catch ex As Exception
            WriteErrorToLog(ex.ToString())
        End Try
        Return comt
    End Function

    ''' <summary>
    ''' This function Roll backs the transaction
    ''' </summary>
    ''' <returns>True : Success,False : Failure</returns>
    Public Function RollBack() As Boolean
        Dim comt As Boolean = False
        Try
            If ConnOpened = True Then
                'We  roll it back only  if it  is opened
                If TransactionStarted = True Then
                    'T is opened
                    Try
                        trans.Rollback()

                        TranStarted = False
                        comt = True
                    Catch ex As Exception
                        WriteErrorToLog(ex.ToString())
                    End Try
                End If
            Else
                comt = False
            End If
        Catch ex As Exception
            WriteErrorToLog(ex.ToString())
        End Try
        Return comt
    End Function

    ''' <summary>
    ''' This function closes the sql connection
    ''' </summary>
    ''' <returns>True : Success,False : Failure</returns>
    Public Function Close() As Boolean
        Dim isclosed As Boolean = False
        If ConnOpened Then
            Try
                con.Close()
                con.Dispose()
                isclosed = True
                ConnOpened = False
            Catch ex As Exception
                WriteErrorToLog(ex.ToString())
            End Try
        End If
        Return isclosed
    End Function

    ''' <summary>
    ''' This function  Create Sql Connection String
    ''' </summary>
    ''' <param name="DataSource">DataSource Name</param>
    ''' <param name="UserName">Database User Name</param>
    ''' <param name="Password">Database Password</param>
    ''' <param name="ServerName">Server Name</param>
    ''' <returns>True : Success,False : Failure</returns>
    Public Shared Function CreateSQLConnection(ByVal DataSource As String, ByVal UserName As String, ByVal Password As String, ByVal ServerName As String) As Boolean
        ' Registered under ServerName_DataSource. The constructor must be given the same pair to
        ' find it.
        Return SaveConnectionString("Data Source=" & ServerName & ";Initial Catalog=" & DataSource & ";user id=" & UserName & ";password=" & Password & ";", ServerName & "_" & DataSource)
    End Function

    ''' <summary>
    ''' This function  Create Access Connection String
    ''' </summary>
    ''' <param name="Path">DataSource Name with mdb or accdb</param>
    ''' <param name="UserName">Database User Name</param>
    ''' <param name="Password">Database Password</param>
    ''' <returns>True : Success,False : Failure</returns>
    Public Shared Function CreateAccessConnection(ByVal Path As String, ByVal UserName As String, ByVal Password As String, ByVal DatabaseName As String) As Boolean
        Return SaveConnectionString("Provider=Microsoft.ACE.OLEDB.12.0;User Id=" & UserName & ";Password=" & Password & ";Data Source=" & Path & DatabaseName & ";", Path & "_" & DatabaseName)
    End Function

    ''' <summary>
    ''' This function  Create Access Connection String
    ''' </summary>
    ''' <param name="Path">DataSource Name with mdb or accdb</param>
    ''' <returns>True : Success,False : Failure</returns>
    Public Shared Function CreateAccessConnectionNew(ByVal Path As String, ByVal DatabaseName As String) As Boolean
        Return SaveConnectionString("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Path & DatabaseName & ";", Path & "_" & DatabaseName)
    End Function

    ''' <summary>
    ''' The string is test-opened before it is stored, so only strings that connected once are kept.
    ''' A name already present returns True without testing or replacing its string. A failed open
    ''' stores nothing and returns False.
    ''' </summary>
    Private Shared Function SaveConnectionString(ByVal StrCon As String, ByVal StrConName As String) As Boolean
        Dim Result As Boolean = False
        Try
            If Not ConStringNameExist(StrConName) Then
                Dim con As New OleDbConnection(StrCon)
                con.Open()
                con.Close()
                SavedConStrings.Add(StrConName, StrCon)
            End If
            Result = True
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

    Private Function GetConnectionString(ByVal ConStringName As String) As String
        Dim myEnumerator As IDictionaryEnumerator = SavedConStrings.GetEnumerator()

        While myEnumerator.MoveNext()
            ' Names compare without regard to case, so "Path_DB" and "path_db" are one entry, and
            ' the first registered string wins.
            If StrComp(myEnumerator.Key.ToString(), CStr(ConStringName), CompareMethod.Text) = 0 Then
                Return CStr(myEnumerator.Value)
            End If

        End While
        Return ""
    End Function


#Region "Execute"

    Private Shared Function ConStringNameExist(ByVal ConStringName As String) As Boolean
        Dim myEnumerator As IDictionaryEnumerator = SavedConStrings.GetEnumerator()
        While myEnumerator.MoveNext()
            If StrComp(CStr(myEnumerator.Key.ToString()), CStr(ConStringName), CompareMethod.Text) = 0 Then
                Return True
            End If
        End While
        Return False
    End Function


    ''' <summary>
    ''' This function returns dataset of a sql statement
    ''' </summary>
    ''' <param name="Command">Sql Command</param>
    ''' <returns>DataSet</returns>
    ''' <remarks>Used in select statements</remarks>
    Public Function GetDataSet(ByVal Command As OleDbCommand) As DataSet
        Dim ds As DataSet = New DataSet
        If ConnOpened = True Then
            Try
                ' GetDataSet always uses 1000 seconds and ignores CommandTimeOut.
                Command.CommandTimeout = 1000
                Command.Connection = con
                If TransactionStarted = True Then
                    ' OleDb rejects a command on a connection with a pending transaction unless
                    ' Command.Transaction is set.
                    Command.Transaction = trans
                End If
                Dim NoOfRecords As Integer
                Dim da As New OleDbDataAdapter(Command)
                NoOfRecords = da.Fill(ds)
            Catch E As Exception
                WriteErrorToLog(E.ToString())
            End Try
        End If
        ' An empty DataSet, never Nothing, is returned when the connection is not open or the fill
        ' fails.
        Return ds
    End Function

    ''' <summary>
    ''' This function executes a sql statement
    ''' </summary>
    ''' <param name="Command">Sql Command</param>
    ''' <returns>Rows Affected</returns>
    Public Function ExecuteNonQuery(ByVal Command As OleDbCommand) As Integer
        Dim cnt As Integer = 0
        Try
            Command.CommandTimeout = CMDTimeOut
            Command.Connection = con
            If TransactionStarted = True Then
                Command.Transaction = trans
            End If
            ' Zero is returned both when no rows changed and when the command throws.
            cnt = Command.ExecuteNonQuery()
        Catch E As Exception
            WriteErrorToLog(E.ToString())
        End Try
        Return cnt
    End Function

    ''' <summary>
    ''' This function executes a sql statement
    ''' </summary>
    ''' <param name="Command">Sql Command</param>
    ''' <returns>First row can read value in query </returns>
    Public Function ExecuteScalar(ByVal Command As OleDbCommand) As Object
        Dim value As Object = New Object
        Try
            Command.CommandTimeout = CMDTimeOut
            Command.Connection = con
            If TransactionStarted = True Then
                Command.Transaction = trans
            End If
            value = Command.ExecuteScalar()
        Catch E As Exception
            WriteErrorToLog(E.ToString())

        End Try
        ' On failure this returns a plain new Object, unlike the Nothing or DBNull that
        ' ExecuteScalar gives for no row or a null value.
        Return value
    End Function

#End Region

    Private Sub WriteErrorToLog(ByVal stringerror As String)
    End Sub
#Region "Adding Parameters"

    Public Sub AddParameter(ByRef cmd As OleDbCommand, ByVal PName As String, ByVal PValue As Object, ByVal PType As OleDbType, Optional ByVal PDirecttion As ParameterDirection = ParameterDirection.Input)
        Try
            If Not cmd Is Nothing Then
                Dim par As OleDbParameter
                ' For text commands OleDb binds "?" placeholders by position, so parameters must
                ' be added in the order they appear in the command text. PName does not affect
                ' binding.
                par = New OleDbParameter(PName, PValue)
                par.OleDbType = PType
                par.Direction = PDirecttion
                cmd.Parameters.Add(par)
            End If
        Catch ex As Exception
            Dim result As MsgBoxResult = MsgBox(ex.ToString(), MsgBoxStyle.OkOnly)
        End Try
    End Sub
#End Region

End Class
