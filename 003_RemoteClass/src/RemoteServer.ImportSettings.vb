Imports System.Runtime.Serialization.Formatters.Binary

Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports Ionic.Zip



Partial Public Class RemoteServer
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Copies four settings tables from the yyyy company database into the database for yyyy+1,
    ''' replacing the current copies. Each table is handled in its own Try, so one failure does not
    ''' stop the next, and msg keeps the message of the last block that failed.
    ''' </summary>
    Public Sub ImportSettingsFromPreviousYear(ByVal NewConstr As String, ByVal yyyy As String, ByRef msg As String)
        Dim con As OleDbConnection = Nothing
        Dim conPrev As OleDbConnection = Nothing
        Dim com As OleDbCommand
        ' The file name after the last backslash; for example, "C:\Data\Sample.mdb" gives
        ' "Sample.mdb". The same name is used for both the source and the target database paths.
        Dim strDBName As String = NewConstr.Substring(NewConstr.LastIndexOf("\") + 1)
        ' Requires at least one digit and nothing else, so Nothing, an empty string or "2016a"
        ' ends the call without setting msg.
        If yyyy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(yyyy, "^[0-9]+$") Then
            Exit Sub
        End If
        ' Without a connection registered for NewConstr, nothing is read or dropped.
        If Not ht_Con(NewConstr) Is Nothing Then
            con = ht_Con(NewConstr)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If

        ' With yyyy "2016", this opens ConnSTR & "(2016)\Sample.mdb".
        conPrev = New OleDbConnection(ConnSTR & "(" & yyyy & ")\" & strDBName)
        Dim dtPres As DataTable
        Dim dapres As OleDbDataAdapter
        Dim dtPresPrev As DataTable
        Dim dapresprev As OleDbDataAdapter
        Dim PresCnt As Integer
        Dim PresCntPrev As Integer
        Try
            dapres = New OleDbDataAdapter("Select Count(*) from PresentationNew where ItemType = 'custom'", con)
            dtPres = New DataTable()
            dapres.Fill(dtPres)
            PresCnt = Val(dtPres.Rows(0).Item(0).ToString())

            ' The previous-year count runs before the drop. If that database cannot be opened,
            ' Fill throws here and the current table is kept.
            dapresprev = New OleDbDataAdapter("Select Count(*) from PresentationNew where ItemType = 'custom'", conPrev)
            dtPresPrev = New DataTable()
            dapresprev.Fill(dtPresPrev)
            PresCntPrev = Val(dtPresPrev.Rows(0).Item(0).ToString())

            ' Fill opens a closed connection and closes it again, so con is opened explicitly
            ' before ExecuteNonQuery. It is not closed afterwards.
            If Not con.State = ConnectionState.Open Then con.Open()
            com = New OleDbCommand
            com.Connection = con

            ' SELECT INTO fails when its target table exists, so the table is dropped before the
            ' copy. If the copy then throws, the table stays dropped.
            com.CommandText = "Drop Table PresentationNew"
            com.ExecuteNonQuery()

            ' The same command now runs on the source database and writes into the external
            ' database named in brackets.
            com.Connection = conPrev
            ' The target year is yyyy plus one; "2016" gives
            ' StartupPath\Database(2017)\Sample.mdb.
            com.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database" & "(" & (Val(yyyy) + 1).ToString() & ")" & "\" & strDBName & "].PresentationNew from PresentationNew"
            conPrev.Open()
            com.ExecuteNonQuery()
        Catch ex As Exception
            ' This overwrites any message left by an earlier step.
            msg = ex.Message
        Finally
            ' conPrev is closed after every block because Open on an already open connection
            ' throws, and each later block calls conPrev.Open again.
            conPrev.Close()
        End Try


        Dim dtCal As DataTable
        Dim dacal As OleDbDataAdapter
        Dim dtCalPrev As DataTable
        Dim dacalprev As OleDbDataAdapter
        Dim CalCnt As Integer
        Dim CalCntPrev As Integer
        Try
            dacal = New OleDbDataAdapter("Select Count(*) from CustomCal", con)
            dtCal = New DataTable()
            dacal.Fill(dtCal)
            CalCnt = Val(dtCal.Rows(0).Item(0).ToString())

            ' Fill opens and closes conPrev by itself here, since the previous block left it
            ' closed.
            dacalprev = New OleDbDataAdapter("Select Count(*) from CustomCal", conPrev)
            dtCalPrev = New DataTable()
            dacalprev.Fill(dtCalPrev)
            CalCntPrev = Val(dtCalPrev.Rows(0).Item(0).ToString())

            If Not con.State = ConnectionState.Open Then con.Open()
            com = New OleDbCommand
            com.Connection = con

            com.CommandText = "Drop Table CustomCal"
            com.ExecuteNonQuery()

            com.Connection = conPrev
            ' The CustomCal copy uses the same target path as the PresentationNew copy.
            com.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database" & "(" & (Val(yyyy) + 1).ToString() & ")" & "\" & strDBName & "].CustomCal from CustomCal"
            conPrev.Open()
            com.ExecuteNonQuery()
        Catch ex As Exception
            msg = ex.Message
        Finally
            conPrev.Close()
        End Try

        Dim dtDesign As DataTable
        Dim dadesign As OleDbDataAdapter
        Dim dtDesignPrev As DataTable
        Dim dadesignprev As OleDbDataAdapter
        Dim designCnt As Integer
        Dim designCntPrev As Integer
        Try
            dadesign = New OleDbDataAdapter("Select Count(*) from DesignTable", con)
            dtDesign = New DataTable()
            dadesign.Fill(dtDesign)
            designCnt = Val(dtDesign.Rows(0).Item(0).ToString())

            dadesignprev = New OleDbDataAdapter("Select Count(*) from DesignTable", conPrev)
            dtDesignPrev = New DataTable()
            dadesignprev.Fill(dtDesignPrev)
            designCntPrev = Val(dtDesignPrev.Rows(0).Item(0).ToString())

            If Not con.State = ConnectionState.Open Then con.Open()
            com = New OleDbCommand
            com.Connection = con

            com.CommandText = "Drop Table DesignTable"
            com.ExecuteNonQuery()

            com.Connection = conPrev
            ' The DesignTable copy goes to that same Database(yyyy+1) file.
            com.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database" & "(" & (Val(yyyy) + 1).ToString() & ")" & "\" & strDBName & "].DesignTable from DesignTable"
            conPrev.Open()
            com.ExecuteNonQuery()
        Catch ex As Exception
            msg = ex.Message
        Finally
            conPrev.Close()
        End Try

        Dim dtLabel As DataTable
        Dim dalabel As OleDbDataAdapter
        Dim dtLabelPrev As DataTable
        Dim dalabelprev As OleDbDataAdapter
        Dim labelCnt As Integer
        Dim labelCntPrev As Integer
        Try
            dalabel = New OleDbDataAdapter("Select Count(*) from LabelMaster", con)
            dtLabel = New DataTable()
            dalabel.Fill(dtLabel)
            labelCnt = Val(dtLabel.Rows(0).Item(0).ToString())

            dalabelprev = New OleDbDataAdapter("Select Count(*) from LabelMaster", conPrev)
            dtLabelPrev = New DataTable()
            dalabelprev.Fill(dtLabelPrev)
            labelCntPrev = Val(dtLabelPrev.Rows(0).Item(0).ToString())

            If Not con.State = ConnectionState.Open Then con.Open()
            com = New OleDbCommand
            com.Connection = con

            com.CommandText = "Drop Table LabelMaster"
            com.ExecuteNonQuery()

            com.Connection = conPrev
            ' This is the last of the four copies. msg is left unchanged by this block if it
            ' succeeds.
            com.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database" & "(" & (Val(yyyy) + 1).ToString() & ")" & "\" & strDBName & "].LabelMaster from LabelMaster"
            conPrev.Open()
            com.ExecuteNonQuery()
        Catch ex As Exception
            msg = ex.Message
        Finally
            ' After this, con stays open and conPrev is closed.
            conPrev.Close()
        End Try

    End Sub

End Class
