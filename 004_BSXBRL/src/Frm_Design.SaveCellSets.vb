' Stores markers for the selected cells of the tbl_Taxonomy tree grid in the BSXBRL_Entity_Info
' table, and reloads that table into the shared _dataSet after every write. Each handler picks a
' cell column (2 or 21, 31, or 82) and maps it to an Entity_Info field. It then chooses UPDATE or
' INSERT by whether the cached table already has a row for the node's Element_id. The three
' SaveSet methods write the fixed values 1, 2 or 3 through a local OLE DB connection.
' SyncRowsToRemote writes a caller-supplied level through _remoteServer instead. The Get functions
' read span numbers from the same cached table, matching on EntityHeading, so they depend on
' RefreshTaxonomyData having loaded it.
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The SaveSet methods replace this connection with a new one on each call, and open and close
    ''' it around every single statement rather than holding it open across the loop.
    ''' </summary>
    Dim _connection2 As OleDbConnection
    ''' <summary>
    ''' Scratch result shared by the four Get functions below; each call overwrites it, so its
    ''' contents only reflect the most recent lookup.
    ''' </summary>
    Dim _matchingRows As DataRow()

    ''' <summary>
    ''' Writes the value 1 into one Entity_Info field for each selected cell, choosing the field by
    ''' the cell's column index. Cells in any column other than 2, 21, 31 or 82 fall through the
    ''' Select Case and change nothing.
    ''' </summary>
    Private Sub SaveSetOneCells()
        ' The connection string is built by appending AppSettings.SourcePath to
        ' AppSettings.ConnectionString, the same pair RefreshTaxonomyData passes to _remoteServer.
        _connection2 = New OleDbConnection(AppSettings.ConnectionString & AppSettings.SourcePath)
        Try
            ' Every selected cell must be a DataGridViewTextBoxCell, or the loop cast throws. Any
            ' exception, whether from the cast, Open or ExecuteNonQuery, reaches the Catch, which
            ' reports it and ends the loop, so the remaining cells are skipped.
            For Each row As DataGridViewTextBoxCell In Me.tgv_Taxonomy.SelectedCells
                ' A fresh command per cell keeps its Parameters collection empty; reusing one
                ' across cells would append a second @Element_id and shift the positional bindings
                ' of the INSERT.
                _command2 = New OleDbCommand
                _command2.Connection = _connection2
                ' The key is the text in cell 1 of the tree node that owns this cell's row, so
                ' every selected cell in one row shares the same Element_id.
                Dim prop As String = CStr(NodeAccessor.GetCells(Me.tgv_Taxonomy.GetNodeForRow(row.RowIndex))(1))
                Dim langindex As Integer
                langindex = row.ColumnIndex
                Dim Arabicval As String
                Arabicval = CStr(row.Value)
                ' Columns 2 and 21 both map to EntityArabic, 82 maps to EntityArabicAddress and 31
                ' maps to AuditorArabicNameOfAuditingFirm.
                Select Case langindex
                    Case 2, 21
                        Dim dr As DataRow()
                        ' The cached table is searched on Element_id, the same column the UPDATE
                        ' matches. When no cached row matches, the INSERT branch runs
                        ' instead.
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        ' A cached match means the row already exists in the database, so only the
                        ' flag column is set; the value 1 is written literally into the SQL text
                        ' and only Element_id is bound.
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set EntityArabic=1 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            ' A null key is sent as an empty string here, while the INSERT branch
                            ' below passes prop unchanged.
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            ' The cache is reloaded after every write, so a later selected cell in
                            ' the same row finds the row this cell just inserted. For example,
                            ' with columns 2 and 82 of one new element selected, the first cell
                            ' INSERTs and the second takes the UPDATE branch.
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            ' OLE DB binds parameters by position, not by name, so the
                            ' AddWithValue calls must stay in the same order as the placeholders
                            ' in the column list.
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabic)values(@Element_id,@EntityArabic)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            arrayprm1 = _command2.Parameters.AddWithValue("@EntityArabic", 1)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                    ' Same update-or-insert pattern, targeting EntityArabicAddress.
                    Case 82
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set EntityArabicAddress=1 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabicAddress)values(@Element_id,@EntityArabicAddress)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            arrayprm1 = _command2.Parameters.AddWithValue("@EntityArabicAddress", 1)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                    ' Same pattern, targeting AuditorArabicNameOfAuditingFirm.
                    Case 31
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set AuditorArabicNameOfAuditingFirm=1 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,AuditorArabicNameOfAuditingFirm)values(@Element_id,@AuditorArabicNameOfAuditingFirm)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            arrayprm1 = _command2.Parameters.AddWithValue("@AuditorArabicNameOfAuditingFirm", 1)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                End Select

            Next
        Catch ex As Exception
            ' The message box is the only report of a failure; nothing is rolled back, so cells
            ' handled before the failing one stay written.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closing an OLE DB connection that is already closed does nothing, so this is
            ' harmless after the normal Close calls and releases the connection if an exception
            ' left it open.
            _connection2.Close()
        End Try
    End Sub

    Private Sub SaveSetTwoCells()
        _connection2 = New OleDbConnection(AppSettings.ConnectionString & AppSettings.SourcePath)
        Try
            For Each row As DataGridViewTextBoxCell In Me.tgv_Taxonomy.SelectedCells
                _command2 = New OleDbCommand
                _command2.Connection = _connection2
                Dim prop As String = CStr(NodeAccessor.GetCells(Me.tgv_Taxonomy.GetNodeForRow(row.RowIndex))(1))
                Dim langindex As Integer
                langindex = row.ColumnIndex
                Dim Arabicval As String
                Arabicval = CStr(row.Value)
                Select Case langindex
                    ' Columns 2 and 21 share the EntityArabic field, as in SaveSetOneCells.
                    Case 2, 21
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set EntityArabic=2 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabic)values(@Element_id,@EntityArabic)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            ' The inserted marker must match the literal 2 used in this method's
                            ' UPDATE texts, so both branches leave the same value in the field.
                            arrayprm1 = _command2.Parameters.AddWithValue("@EntityArabic", 2)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                    Case 82
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set EntityArabicAddress=2 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabicAddress)values(@Element_id,@EntityArabicAddress)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            arrayprm1 = _command2.Parameters.AddWithValue("@EntityArabicAddress", 2)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                    Case 31
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set AuditorArabicNameOfAuditingFirm=2 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,AuditorArabicNameOfAuditingFirm)values(@Element_id,@AuditorArabicNameOfAuditingFirm)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            arrayprm1 = _command2.Parameters.AddWithValue("@AuditorArabicNameOfAuditingFirm", 2)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                End Select

            Next
        Catch ex As Exception
            ' Any exception stops the loop here; cells processed earlier keep their writes.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            _connection2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Identical in flow to the other SaveSet methods but writes 3; for an uncached element in
    ''' column 82 it inserts Element_id with EntityArabicAddress = 3.
    ''' </summary>
    Private Sub SaveSetThreeCells()
        _connection2 = New OleDbConnection(AppSettings.ConnectionString & AppSettings.SourcePath)
        Try
            For Each row As DataGridViewTextBoxCell In Me.tgv_Taxonomy.SelectedCells
                _command2 = New OleDbCommand
                _command2.Connection = _connection2
                Dim prop As String = CStr(NodeAccessor.GetCells(Me.tgv_Taxonomy.GetNodeForRow(row.RowIndex))(1))
                Dim langindex As Integer
                langindex = row.ColumnIndex
                Dim Arabicval As String
                Arabicval = CStr(row.Value)
                Select Case langindex
                    Case 2, 21
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set EntityArabic=3 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabic)values(@Element_id,@EntityArabic)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            ' The INSERT binds 3 as a parameter while the UPDATE embeds it in the
                            ' SQL text; both give the field the same value.
                            arrayprm1 = _command2.Parameters.AddWithValue("@EntityArabic", 3)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                    Case 82
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set EntityArabicAddress=3 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabicAddress)values(@Element_id,@EntityArabicAddress)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            arrayprm1 = _command2.Parameters.AddWithValue("@EntityArabicAddress", 3)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                    Case 31
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            qry = "Update BSXBRL_Entity_Info set AuditorArabicNameOfAuditingFirm=3 where Element_id=@Element_id"
                            Dim cmd As OleDbCommand
                            cmd = New OleDbCommand(qry, _connection2)
                            cmd.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            _connection2.Open()
                            Dim re As Integer = cmd.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        Else
                            _connection2.Open()
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,AuditorArabicNameOfAuditingFirm)values(@Element_id,@AuditorArabicNameOfAuditingFirm)"
                            Dim arrayprm As OleDbParameter
                            arrayprm = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter
                            arrayprm1 = _command2.Parameters.AddWithValue("@AuditorArabicNameOfAuditingFirm", 3)
                            Dim reslt As Integer = _command2.ExecuteNonQuery()
                            _connection2.Close()
                            Call RefreshTaxonomyData()
                        End If
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Releases the connection if an exception interrupted a statement between Open and
            ' Close.
            _connection2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Records level e for each selected cell, both in the cell's own object and in a Level column
    ''' of BSXBRL_Entity_Info, sending the SQL through _remoteServer rather than a local
    ''' OleDbConnection. The column mapping matches the SaveSet methods, with Level appended to each
    ''' field name.
    ''' </summary>
    Private Sub SyncRowsToRemote(ByVal e As Integer)
        ' The connection is set up once before the loop, with the local connection string plus the
        ' server path and 30 as the last argument, and every ExecuteNonQueryNew call in the loop
        ' reuses AppSettings.Connection.
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetServerPath(), 30)
        Try
            For Each row As DataGridViewTextBoxCell In Me.tgv_Taxonomy.SelectedCells
                ' This command is never given a connection; it only carries CommandText and
                ' parameters, which Createparamarray turns into the array sent to the remote call.
                _command2 = New OleDbCommand
                Dim prop As String = CStr(NodeAccessor.GetCells(Me.tgv_Taxonomy.GetNodeForRow(row.RowIndex))(1))
                Dim langindex As Integer
                langindex = row.ColumnIndex
                Dim Arabicval As String
                Arabicval = CStr(row.Value)
                ' When the cell object exists, element 1 is set to e before any database write, so
                ' the grid-side value changes even if the remote statement then fails.
                If CellAccessor.GetCellObject(row) IsNot Nothing Then
                    CellAccessor.GetCellObject(row)(1) = e
                End If
                Select Case langindex
                    Case 2, 21
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            ' The level is concatenated into the SQL text, so with e = 4 the text
                            ' reads "Update BSXBRL_Entity_Info set EntityArabicLevel=4 where
                            ' Element_id=@Element_id", and only @Element_id is bound.
                            qry = "Update BSXBRL_Entity_Info set EntityArabicLevel=" & e & " where Element_id=@Element_id"
                            _command2.CommandText = qry
                            Dim idprm As OleDbParameter = _command2.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            ' The status message is shown only when the remote call reports zero
                            ' or fewer affected rows and ConnectionStatus is non-empty. VB's Or is
                            ' not short-circuit, so both sides are evaluated and the CInt
                            ' conversion runs every time.
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, SessionState.Createparamarray(_command2))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                Dim dlg As MsgBoxResult
                                dlg = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly)
                            End If
                            ' Reloading here lets the next selected cell of the same element find
                            ' the row and take the UPDATE branch.
                            Call RefreshTaxonomyData()
                        Else
                            ' Unlike the UPDATE, the INSERT binds the level as a second positional
                            ' parameter after Element_id.
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabicLevel)values(@Element_id,@EntityArabicLevel)"
                            Dim arrayprm As OleDbParameter = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter = _command2.Parameters.AddWithValue("@EntityArabicLevel", e)
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SessionState.Createparamarray(_command2))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                Dim dlg As MsgBoxResult
                                dlg = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly)
                            End If
                            Call RefreshTaxonomyData()
                        End If
                    Case 82
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            ' Same as above for column 82; with e = 2 the field
                            ' EntityArabicAddressLevel becomes 2.
                            qry = "Update BSXBRL_Entity_Info set EntityArabicAddressLevel=" & e & " where Element_id=@Element_id"
                            _command2.CommandText = qry
                            Dim idprm As OleDbParameter = _command2.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, SessionState.Createparamarray(_command2))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                Dim dlg As MsgBoxResult
                                dlg = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly)
                            End If
                            Call RefreshTaxonomyData()
                        Else
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,EntityArabicAddressLevel)values(@Element_id,@EntityArabicAddressLevel)"
                            Dim arrayprm As OleDbParameter = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter = _command2.Parameters.AddWithValue("@EntityArabicAddressLevel", e)
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SessionState.Createparamarray(_command2))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                Dim dlg As MsgBoxResult
                                dlg = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly)
                            End If
                            Call RefreshTaxonomyData()
                        End If
                    Case 31
                        Dim dr As DataRow()
                        dr = _dataSet.Tables("BSXBRL_Entity_Info").Select("Element_id='" & SessionState.ToStr(prop) & "'")
                        If dr.Length > 0 Then
                            Dim qry As String
                            ' Same as above for column 31, targeting
                            ' AuditorArabicNameOfAuditingFirmLevel.
                            qry = "Update BSXBRL_Entity_Info set AuditorArabicNameOfAuditingFirmLevel=" & e & " where Element_id=@Element_id"
                            _command2.CommandText = qry
                            Dim idprm As OleDbParameter = _command2.Parameters.AddWithValue("@Element_id", If(prop, ""))
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, SessionState.Createparamarray(_command2))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                Dim dlg As MsgBoxResult
                                dlg = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly)
                            End If
                            Call RefreshTaxonomyData()
                        Else
                            _command2.CommandText = "Insert into BSXBRL_Entity_Info(Element_id,AuditorArabicNameOfAuditingFirmLevel)values(@Element_id,@AuditorArabicNameOfAuditingFirmLevel)"
                            Dim arrayprm As OleDbParameter = _command2.Parameters.AddWithValue("@Element_id", prop)
                            Dim arrayprm1 As OleDbParameter = _command2.Parameters.AddWithValue("@AuditorArabicNameOfAuditingFirmLevel", e)
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _command2.CommandText, AppSettings.ConnectionStatus, SessionState.Createparamarray(_command2))) > 0 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                Dim dlg As MsgBoxResult
                                dlg = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly)
                            End If
                            Call RefreshTaxonomyData()
                        End If
                End Select
            Next
        Catch ex As Exception
            ' There is no Finally block, so no connection is closed here; any exception ends the
            ' loop at the current cell after reporting its message.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the cached BSXBRL_Entity_Info table from the database. Every lookup in this class,
    ''' whether the update-or-insert choice or the span readers, reads this cache and not the
    ''' database.
    ''' </summary>
    Private Sub RefreshTaxonomyData()
        Try
            ' Clearing first keeps GetDataSet from merging fresh rows into stale ones. If the
            ' reload then fails, the table stays empty, and until the next successful refresh the
            ' SaveSet and Sync methods take their INSERT branches.
            _dataSet.Tables("BSXBRL_Entity_Info").Clear()
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetServerPath(), 30)
            ' The result is filled into _dataSet under the same table name that the Select calls
            ' elsewhere in this class read.
            _remoteServer.GetDataSet(AppSettings.Connection, "select * from BSXBRL_Entity_Info", AppSettings.ConnectionStatus, _dataSet, "BSXBRL_Entity_Info")
        Catch ex As Exception
            Dim dlgres As MsgBoxResult
            dlgres = MsgBox("Problem In Finding The Arabic Information In The Database Pls Call The Customer Supportbranch", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Thin event handlers: each forwards to one worker and ignores its sender and event arguments.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveTaxonomyLevelOne()
    End Sub
    Private Sub OnReloadClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveTaxonomyLevelTwo()
    End Sub
    ''' <summary>
    ''' The six level handlers pass the fixed values 1 to 6 as e to SyncRowsToRemote, and those
    ''' values end up in the Level columns.
    ''' </summary>
    Private Sub OnSetOneClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncRowsToRemote(1)
    End Sub
    Private Sub OnSetTwoClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncRowsToRemote(2)
    End Sub
    Private Sub OnSetThreeClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncRowsToRemote(3)
    End Sub
    Private Sub OnSetFourClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncRowsToRemote(4)
    End Sub
    Private Sub OnSetFiveClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncRowsToRemote(5)
    End Sub
    Private Sub OnSetSixClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SyncRowsToRemote(6)
    End Sub
    ''' <summary>
    ''' These handlers run the fixed-value writers 1, 2 and 3 on the current selection.
    ''' </summary>
    Private Sub OnSaveSetOneClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveSetOneCells()
    End Sub
    Private Sub OnSaveSetTwoClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveSetTwoCells()
    End Sub
    Private Sub OnSaveSetThreeClick(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveSetThreeCells()
    End Sub

    ''' <summary>
    ''' Disposes the whole form while it is closing, releasing its controls and components.
    ''' </summary>
    Private Overloads Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Me.Dispose(True)
    End Sub


    ''' <summary>
    ''' Runs RefreshReport with Nothing only for the key combination Ctrl+V; every other key is
    ''' ignored.
    ''' </summary>
    Private Sub HandleDeleteKey(sender As Object, e As KeyEventArgs)
        If e.Control = True And e.KeyCode = Keys.V Then
            RefreshReport(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the first cached Entity_Info row whose EntityHeading equals the text in cell 0 of
    ''' the node and returns its ColumnSpan as a non-negative whole number.
    ''' </summary>
    Private Function GetChildRowCount(ByVal e As TreeGridNode) As Integer
        Try
            ' The heading text is placed inside single quotes in the filter expression; only the
            ' first matching row is used later.
            _matchingRows = _dataSet.Tables("BSXBRL_Entity_Info").Select("EntityHeading='" & SessionState.ToText(NodeAccessor.GetCells(e)(0)) & "'")
            If _matchingRows.Length > 0 Then
                ' The value passes through Clean, then Val, Abs and CInt. For example, "-3" gives
                ' 3, and "2.6" gives 3 because CInt rounds to the nearest integer. Text that Val
                ' cannot read as a number at its start gives 0.
                Return CInt(Math.Abs(Val(SessionState.Clean(_matchingRows(0)("ColumnSpan")))))
            Else
                ' With no matching heading the default span is 2.
                Return 2
            End If
        Catch ex As Exception
            ' In a function returning Integer, Nothing converts to 0, so any failure (a missing
            ' table or column, for example) returns 0 rather than the default 2.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same lookup and conversion as GetChildRowCount on the same ColumnSpan column, so both return
    ''' equal values for a given node.
    ''' </summary>
    Private Function GetRowDepth(ByVal e As TreeGridNode) As Integer
        Try
            _matchingRows = _dataSet.Tables("BSXBRL_Entity_Info").Select("EntityHeading='" & SessionState.ToText(NodeAccessor.GetCells(e)(0)) & "'")
            If _matchingRows.Length > 0 Then
                Return CInt(Math.Abs(Val(SessionState.Clean(_matchingRows(0)("ColumnSpan")))))
            Else
                Return 2
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as above but reads ColumnSpan1; it also returns 2 on no match and 0 on an
    ''' exception.
    ''' </summary>
    Private Function GetSubtreeCount(ByVal e As TreeGridNode) As Integer
        Try
            _matchingRows = _dataSet.Tables("BSXBRL_Entity_Info").Select("EntityHeading='" & SessionState.ToText(NodeAccessor.GetCells(e)(0)) & "'")
            If _matchingRows.Length > 0 Then
                Return CInt(Math.Abs(Val(SessionState.Clean(_matchingRows(0)("ColumnSpan1")))))
            Else
                Return 2
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same lookup but reads ColumnSpan2, with the same defaults: 2 when no heading matches and 0
    ''' on an exception.
    ''' </summary>
    Private Function GetNodeLevel(ByVal e As TreeGridNode) As Integer
        Try
            _matchingRows = _dataSet.Tables("BSXBRL_Entity_Info").Select("EntityHeading='" & SessionState.ToText(NodeAccessor.GetCells(e)(0)) & "'")
            If _matchingRows.Length > 0 Then
                Return CInt(Math.Abs(Val(SessionState.Clean(_matchingRows(0)("ColumnSpan2")))))
            Else
                Return 2
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
