Imports System.Data.OleDb
Imports TaxonomyGenerator.Taxonomies

Partial Public Class frm_TagNotes
    Inherits Form

    ''' <summary>
    ''' Rebuilds the two row tables kept on the selected tree node from the cached TagData tables.
    ''' The node's Tag holds a key at index 0 and DataTables at indexes 1 and 2, and nothing happens
    ''' when no node is selected.
    ''' </summary>
    Private Sub LoadCurrentNodeRows()
        If CalendarTree.CurrentNode IsNot Nothing Then
            ' Both tables are emptied first so that the loops below refill them instead of adding
            ' duplicate rows.
            CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows.Clear()
            CType(CalendarTree.CurrentNode.Tag(2), DataTable).Rows.Clear()

            ' Rows whose TAG equals the node key (Tag(0)) come from the "Elements" cache and go
            ' into Tag(1).
            For Each result As DataRow In TagData.Tables("Elements").Select("TAG='" & CalendarTree.CurrentNode.Tag(0) & "'")
                ' Rows.Add fills columns by position, so the node table must list COACode,
                ' BankTemplateCode, ELRCode, Weight, ItemSrl, SummCode and ItemType in that order.
                ' The three codes pass through Val, so "00125" becomes 125 and text with no
                ' leading number becomes 0.
                CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows.Add(Val(result.Item("COACode")), Val(result.Item("BankTemplateCode")), Val(result.Item("ELRCode")), result.Item("Weight"), result.Item("ItemSrl"), result.Item("SummCode"), result.Item("ItemType"))
            Next

            ' The "Elements_Variables" cache feeds Tag(2) with the same column order and
            ' conversions.
            For Each result As DataRow In TagData.Tables("Elements_Variables").Select("TAG='" & CalendarTree.CurrentNode.Tag(0) & "'")
                CType(CalendarTree.CurrentNode.Tag(2), DataTable).Rows.Add(Val(result.Item("COACode")), Val(result.Item("BankTemplateCode")), Val(result.Item("ELRCode")), result.Item("Weight"), result.Item("ItemSrl"), result.Item("SummCode"), result.Item("ItemType"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the staged edits to the database in a fixed order: deletions from DtDel and
    ''' PrevDtDel, then inserts from TagTable and Prevdt. It then reloads the cached tables, empties
    ''' the four staging tables and rebuilds the selected node from the fresh cache.
    ''' </summary>
    Public Sub saveSelectedNode()
        Try
            ' One command object is reused for every statement. OleDb binds "?" placeholders by
            ' position, so each statement clears the parameters and adds them in placeholder
            ' order.
            Dim cmdinsert As OleDbCommand = DBCon.GetCommand()
            ' Each deleted row takes one of three paths chosen by its COACode and PHCDCode, and
            ' then always has its CT_Template_CAL_Nodes rows removed.
            For Each dr As DataRow In DtDel.Rows
                ' A COACode of "0" does not delete anything. Instead it zeroes Weight on every
                ' CT_Template_CAL row whose ELRCode matches the row's PHCDCode.
                If dr("COACode").ToString = "0" Then
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("ELRCode", dr("PHCDCode").ToString)
                    cmdinsert.CommandText = "UPDATE CT_Template_CAL SET Weight=0 WHERE ELRCode=?"
                    cmdinsert.CommandTimeout = 600
                    cmdinsert.CommandType = CommandType.StoredProcedure
                    ' The connection is initialised again before each statement. It uses a string
                    ' built from ConnectionString, CompanyId and a trailing period.
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    ' A statement counts as done only when the call returns 1 and ConnectionStatus
                    ' stays empty. Any other outcome, such as a delete that matches zero or
                    ' several rows, shows whatever ConnectionStatus holds, and the loop then
                    ' continues.
                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                ElseIf dr("PHCDCode").ToString = "" Then
                    ' An empty PHCDCode, which includes DBNull because its ToString is empty,
                    ' removes every CT_Template_CAL row for the COA code.
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("COA_CODE", dr("COACode"))
                    cmdinsert.CommandText = "DELETE FROM CT_Template_CAL WHERE COA_CODE=?"
                    cmdinsert.CommandTimeout = 600
                    cmdinsert.CommandType = CommandType.StoredProcedure
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                Else
                    ' With both codes present, only the row matching both is deleted. ELRCode is
                    ' added before COA_CODE to match the placeholder order.
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("ELRCode", dr("PHCDCode").ToString)
                    cmdinsert.Parameters.AddWithValue("COA_CODE", dr("COACode"))
                    cmdinsert.CommandText = "DELETE FROM CT_Template_CAL WHERE ELRCode=? and COA_CODE=?"
                    cmdinsert.CommandTimeout = 600
                    cmdinsert.CommandType = CommandType.StoredProcedure
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                End If

                ' This runs for every deleted row whatever branch was taken above, so node rows
                ' for the COA code are always cleared.
                cmdinsert.Parameters.Clear()
                cmdinsert.Parameters.AddWithValue("COA_CODE", dr("COACode"))
                cmdinsert.CommandText = "DELETE FROM CT_Template_CAL_Nodes WHERE COA_CODE=?"
                cmdinsert.CommandTimeout = 600
                cmdinsert.CommandType = CommandType.StoredProcedure
                _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                Else
                    MessageBox.Show(ConnectionStatus)
                End If
            Next

            ' PrevDtDel goes through exactly the same three-way rule and node cleanup as DtDel.
            For Each dr As DataRow In PrevDtDel.Rows
                If dr("COACode").ToString = "0" Then
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("ELRCode", dr("PHCDCode").ToString)
                    cmdinsert.CommandText = "UPDATE CT_Template_CAL SET Weight=0 WHERE ELRCode=?"
                    cmdinsert.CommandTimeout = 600
                    cmdinsert.CommandType = CommandType.StoredProcedure
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                ElseIf dr("PHCDCode").ToString = "" Then
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("COA_CODE", dr("COACode"))
                    cmdinsert.CommandText = "DELETE FROM CT_Template_CAL WHERE COA_CODE=?"
                    cmdinsert.CommandTimeout = 600
                    cmdinsert.CommandType = CommandType.StoredProcedure
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                Else
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("ELRCode", dr("PHCDCode").ToString)
                    cmdinsert.Parameters.AddWithValue("COA_CODE", dr("COACode"))
                    cmdinsert.CommandText = "DELETE FROM CT_Template_CAL WHERE ELRCode=? and COA_CODE=?"
                    cmdinsert.CommandTimeout = 600
                    cmdinsert.CommandType = CommandType.StoredProcedure
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                End If

                ' As in the first loop, node rows for the COA code are removed after every branch.
                cmdinsert.Parameters.Clear()
                cmdinsert.Parameters.AddWithValue("COA_CODE", dr("COACode"))
                cmdinsert.CommandText = "DELETE FROM CT_Template_CAL_Nodes WHERE COA_CODE=?"
                cmdinsert.CommandTimeout = 600
                cmdinsert.CommandType = CommandType.StoredProcedure
                _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                Else
                    MessageBox.Show(ConnectionStatus)
                End If
            Next

            ' Each staged row becomes one INSERT. Only the first value, taken from COA_CODE, is
            ' written into the SQL text, and the other five values are bound as parameters.
            For Each dr As DataRow In TagTable.Rows
                ' The lookup result decides how the leading value is formed. When the trimmed
                ' result is exactly "Not Found", COA_CODE passes through RoundAmountByLevel;
                ' otherwise Val's number is used as it is.
                If Trim(LookupNormalizedNote(Val(dr("BankTemplateCode")))) = "Not Found" Then
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("TemplateCode", dr("BankTemplateCode"))
                    ' Convert.ToString turns DBNull into an empty string, so missing PHCDCode,
                    ' ItemSrl, SummCode or ResultCode values are bound as "".
                    cmdinsert.Parameters.AddWithValue("ELRCode", Convert.ToString(dr("PHCDCode")))
                    cmdinsert.Parameters.AddWithValue("ItemSrl", Convert.ToString(dr("ItemSrl")))
                    cmdinsert.Parameters.AddWithValue("SummCode", Convert.ToString(dr("SummCode")))
                    cmdinsert.Parameters.AddWithValue("ResultCode", Convert.ToString(dr("ResultCode")))
                    cmdinsert.CommandText = "INSERT INTO CT_Template_CAL (Template_Cal_Code,EntityCode,TemplateCode,ELRCode,ItemSrl,ITEMCODE,SummCode,Weight,ResultCode,ITEMTYPE) VALUES (" & RoundAmountByLevel(Val(dr("COA_CODE"))).ToString & ": ?,?,?,?,?)"
                    ' Insert statements set no timeout or command type of their own, so they keep
                    ' whatever the shared command last held.
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                Else
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("TemplateCode", dr("BankTemplateCode"))
                    cmdinsert.Parameters.AddWithValue("ELRCode", Convert.ToString(dr("PHCDCode")))
                    cmdinsert.Parameters.AddWithValue("ItemSrl", Convert.ToString(dr("ItemSrl")))
                    cmdinsert.Parameters.AddWithValue("SummCode", Convert.ToString(dr("SummCode")))
                    cmdinsert.Parameters.AddWithValue("ResultCode", Convert.ToString(dr("ResultCode")))
                    ' Here COA_CODE goes through Val only, so "00125" is written as 125 and
                    ' non-numeric text as 0.
                    cmdinsert.CommandText = "INSERT INTO CT_Template_CAL (Template_Cal_Code,EntityCode,TemplateCode,ELRCode,ItemSrl,ITEMCODE,SummCode,Weight,ResultCode,ITEMTYPE) VALUES (" & Val(dr("COA_CODE")).ToString & ": ?,?,?,?,?)"
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                End If
            Next

            ' Prevdt rows are inserted under the same lookup rule and parameter order as TagTable
            ' rows.
            For Each dr As DataRow In Prevdt.Rows
                If Trim(LookupNormalizedNote(Val(dr("BankTemplateCode")))) = "Not Found" Then
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("TemplateCode", dr("BankTemplateCode"))
                    cmdinsert.Parameters.AddWithValue("ELRCode", Convert.ToString(dr("PHCDCode")))
                    cmdinsert.Parameters.AddWithValue("ItemSrl", Convert.ToString(dr("ItemSrl")))
                    cmdinsert.Parameters.AddWithValue("SummCode", Convert.ToString(dr("SummCode")))
                    cmdinsert.Parameters.AddWithValue("ResultCode", Convert.ToString(dr("ResultCode")))
                    ' Same rounded leading value as the first "Not Found" branch.
                    cmdinsert.CommandText = "INSERT INTO CT_Template_CAL (Template_Cal_Code,EntityCode,TemplateCode,ELRCode,ItemSrl,ITEMCODE,SummCode,Weight,ResultCode,ITEMTYPE) VALUES (" & RoundAmountByLevel(Val(dr("COA_CODE"))).ToString & ": ?,?,?,?,?)"
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                Else
                    cmdinsert.Parameters.Clear()
                    cmdinsert.Parameters.AddWithValue("TemplateCode", dr("BankTemplateCode"))
                    cmdinsert.Parameters.AddWithValue("ELRCode", Convert.ToString(dr("PHCDCode")))
                    cmdinsert.Parameters.AddWithValue("ItemSrl", Convert.ToString(dr("ItemSrl")))
                    cmdinsert.Parameters.AddWithValue("SummCode", Convert.ToString(dr("SummCode")))
                    cmdinsert.Parameters.AddWithValue("ResultCode", Convert.ToString(dr("ResultCode")))
                    cmdinsert.CommandText = "INSERT INTO CT_Template_CAL (Template_Cal_Code,EntityCode,TemplateCode,ELRCode,ItemSrl,ITEMCODE,SummCode,Weight,ResultCode,ITEMTYPE) VALUES (" & Val(dr("COA_CODE")).ToString & ": ?,?,?,?,?)"
                    _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)

                    If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdinsert.CommandText, ConnectionStatus, SessionState.GetData(cmdinsert)) = 1 And ConnectionStatus = "" Then
                    Else
                        MessageBox.Show(ConnectionStatus)
                    End If
                End If
            Next

            ' After all writes, the three cached tables are reloaded so that TagData reflects the
            ' database.
            cmdinsert.CommandText = "Select * from CT_Template_Cal"
            cmdinsert.CommandTimeout = 600
            cmdinsert.CommandType = CommandType.Text
            ' The cache is emptied before the reload so that fetched rows do not stack on top of
            ' stale ones.
            TagData.Tables("Template_Cal_Elements").Rows.Clear()
            _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)
            _remoteServer.GetDataSet(AppSettings.Connection, "Select * from CT_Template_Cal", ConnectionStatus, TagData, "Template_Cal_Elements")

            ' Both tables read by LoadCurrentNodeRows are cleared together before either reload
            ' runs.
            TagData.Tables("Elements").Rows.Clear()
            TagData.Tables("Elements_Variables").Rows.Clear()
            _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)
            _remoteServer.GetDataSet(AppSettings.Connection, "Select * from Elements", ConnectionStatus, TagData, "Elements")

            _remoteServer.InitialiseConn(AppSettings.Connection, ConnectionString & CompanyId & Chr(46), Application.StartupPath, 0)
            ' The "Elements_Variables" cache is filled from CT_Template_CAL_Nodes, not from a
            ' table of the same name.
            _remoteServer.GetDataSet(AppSettings.Connection, "Select * from CT_Template_CAL_Nodes", ConnectionStatus, TagData, "Elements_Variables")

        Catch ex As Exception
        End Try
        ' These lines sit outside the Try, so they run even when an exception cut the save short.
        ' In that case the staged rows are discarded either way.
        DtDel.Rows.Clear()
        TagTable.Rows.Clear()
        Prevdt.Rows.Clear()
        PrevDtDel.Rows.Clear()
        ' The node is rebuilt from the reloaded cache, which shows the saved state.
        LoadCurrentNodeRows()
    End Sub

    ''' <summary>
    ''' Returns the number between the first ": " and the first "&lt;/label-". For "ab:
    ''' 42&lt;/label-x", reading starts at position 5 with length 7 - 5 = 2, giving "42" and so 42.
    ''' </summary>
    Private Function ParseNumberBetweenMarkers(ByVal e As String) As Integer
        ' Any exception is swallowed, and the function then returns the Integer default of 0.
        Try
            ' Val reads only a leading number and yields 0 for text that does not start with one.
            Return CInt(Val(Mid(e, InStr(e, ": ") + 2, InStr(e, "</label-") - (InStr(e, ": ") + 2))))
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Reads a number with Val from the text starting two characters after the start of the first
    ''' "&lt;/label-". Exceptions give 0.
    ''' </summary>
    Private Function ParseNumberAfterMarker(ByVal e As String) As Integer
        Try
            ' When the marker is absent, InStr returns 0, so reading starts at the second
            ' character.
            Return CInt(Val(Mid(e, InStr(e, "</label-") + 2)))
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Reads a number starting at the third character, taking as many characters as the position of
    ''' the first ": ". Exceptions give 0.
    ''' </summary>
    Private Function ParseNumberBeforeMarker(ByVal e As String) As Integer
        Try
            ' For "L-12: x", ": " is at position 5, so Mid returns "12: x" and Val stops at the
            ' colon, giving 12.
            Return CInt(Val(Mid(e, 3, InStr(e, ": "))))
        Catch ex As Exception
        End Try
    End Function
End Class
