' Reads the LINKMASTER table through a remote server object into a local DataSet, sets a
' document's docid by its docname, and tests whether a docid/docname pair exists. The update and
' the test both use the owntype and ownname fields, which start as empty strings. checkJobId
' searches only the DataSet that BindDs last filled, not the database.
Imports System.Data.OleDb

Public Class Frm_Link
    Private Shadows cn As OleDbConnection
    Private Shadows cmd As OleDbCommand
    Private Shadows da As OleDbDataAdapter
    Private owntype As String = ""
    Private ownname As String = ""
    Private Shadows ds As DataSet
    Dim svr As New RemoteClass.RemoteServer
    Dim ServerIP As String = AppPaths2.GetServerAddress()
    Dim TimeOut As Integer = gTimeOut

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub BindDs()
        Try
            ' A fresh DataSet on each call drops any rows loaded earlier.
            ds = New DataSet
            svr.InitialiseConn(Connection, BuildFilter(ConnectionString, SourcePath), ServerIP, TimeOut)
            svr.GetDataSet(Connection, "SELECT * FROM LINKMASTER Order by docid ", ConnectionStatus, ds, "LINKMASTER")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub DMLXbrlMaster()
        Try
            svr.InitialiseConn(Connection, BuildFilter(ConnectionString, SourcePath), ServerIP, TimeOut)
            ' Single quotes are doubled, so O'Neil becomes O''Neil. The message appears only when
            ' no row was updated and ConnectionStatus is non-empty.
            If Not (CInt(svr.ExecuteNonQueryNew(Connection, "UPDATE LINKMASTER SET docid='" & Replace(ToStr(owntype), "'", "''") & "' WHERE docname='" & Replace(ToStr(ownname), "'", "''") & "'", ConnectionStatus, Nothing)) > 0 Or ConnectionStatus = "") Then
                Dim msgResult As MsgBoxResult = MsgBox(ConnectionStatus, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Function checkJobId() As Boolean
        Dim dtype() As DataRow
        Dim dt As DataTable
        dt = GetTable(ds, "LINKMASTER")
        ' Both values are escaped the same way for the Select filter, and a row must match both of
        ' them.
        dtype = dt.Select("docid='" & Replace(ToStr(owntype), "'", "''") & "' AND docname='" & Replace(ToStr(ownname), "'", "''") & "'")
        If dtype.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
