' Sets bold, italic or regular fonts on taxonomy grid cells from flags held in each cell's Tag,
' and writes each selected cell's tag value back through the remote server. SaveTaxonomyRows opens
' the remote connection, then for every selected cell restyles it with HighlightCell, flips its
' second flag and sends one parameterised update. The update is chosen by the cell's column and by
' whether the in-memory table already holds the row's key. After each update the taxonomy data is
' reloaded.
Imports System.Windows.Forms.DataGridView
Imports System.Xml.XPath
Imports System.Web
Imports WebControlCS.Browser
Imports RemoteClass
Imports App
Partial Public Class Frm_Design
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Rebuilt for each selected cell in SaveTaxonomyRows, then serialized and passed to the remote
	''' server together with the same command text.
	''' </summary>
	Private _command2 As OleDbCommand
	''' <summary>
	''' Not assigned here; it must be set before SaveTaxonomyRows runs, which calls InitialiseConn
	''' on it first.
	''' </summary>
	Private _remoteServer As RemoteClass.RemoteServer

	''' <summary>
	''' Reads Tag as nine flags in three groups of three. VB's Or does not short-circuit, so a
	''' non-null Tag must hold at least nine entries.
	''' </summary>
	Private Sub HighlightCell(ByVal e As DataGridViewCell)

		If Not e.Tag Is Nothing Then
			' In each group, a 1 anywhere gives bold, else a 2 anywhere gives italic; each later
			' group overwrites the font set by an earlier one.
			If e.Tag(0) = 1 Or e.Tag(1) = 1 Or e.Tag(2) = 1 Then
				e.Style.Font = New Font("", 8.25F, FontStyle.Bold)
			ElseIf e.Tag(0) = 2 Or e.Tag(1) = 2 Or e.Tag(2) = 2 Then
				e.Style.Font = New Font("", 8.25F, FontStyle.Italic)
			End If
			If e.Tag(3) = 1 Or e.Tag(4) = 1 Or e.Tag(5) = 1 Then
				e.Style.Font = New Font("", 8.25F, FontStyle.Bold)
			ElseIf e.Tag(3) = 2 Or e.Tag(4) = 2 Or e.Tag(5) = 2 Then
				e.Style.Font = New Font("", 8.25F, FontStyle.Italic)
			End If
			If e.Tag(6) = 1 Or e.Tag(7) = 1 Or e.Tag(8) = 1 Then
				e.Style.Font = New Font("", 8.25F, FontStyle.Bold)
			ElseIf e.Tag(6) = 2 Or e.Tag(7) = 2 Or e.Tag(8) = 2 Then
				e.Style.Font = New Font("", 8.25F, FontStyle.Italic)
			End If
			' A 0 in the first group forces regular and overrides every group above. Example: Tag
			' {1,0,0, 2,2,2, 0,0,0} turns bold, then italic, group three changes nothing, and this
			' test resets the font to regular.
			If e.Tag(0) = 0 Or e.Tag(1) = 0 Or e.Tag(2) = 0 Then
				e.Style.Font = New Font("", 8.25F)
				Return
			End If
			' Reached only when the first group holds no 0. A 0 in the second group also resets to
			' regular; otherwise the font chosen above stays.
			If e.Tag(3) = 0 Or e.Tag(4) = 0 Or e.Tag(5) = 0 Then
				e.Style.Font = New Font("", 8.25F, FontStyle.Regular)
				Return
			End If
		Else
			' A cell with no Tag always gets the regular font.
			e.Style.Font = New Font("", 8.25F, FontStyle.Regular)
		End If
	End Sub


	Private Sub SaveTaxonomyRows()
		' The connection is initialised once before the loop, not once per cell.
		_remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetDocumentPath(), 1)
		Try
			' Each selected cell is cast to a text box cell. A cell of another type throws, and
			' the empty Catch then skips all remaining cells without any message.
			For Each dc As DataGridViewTextBoxCell In Me.tgv_Taxonomy.SelectedCells

				_command2 = New OleDbCommand
				' The key comes from the first Tag entry of the tree node for the cell's row, not
				' from the cell itself.
				Dim nodeKey As String = CStr(tgv_Taxonomy.GetNodeForRow(dc.RowIndex).Tag(0))
				Dim columnIndex As Integer = dc.ColumnIndex
				Dim cellText As String = CStr(dc.Value)
				' Styled before the toggle below, so the font reflects the flags as they were
				' before this save.
				HighlightCell(dc)
				If Not IsNothing(dc.Tag) Then
					' Flips the second flag: 0 becomes 1, and any other value becomes 0.
					If dc.Tag(1) = 0 Then
						dc.Tag(1) = 1
					Else
						dc.Tag(1) = 0
					End If
				End If
				' Columns 2 and 3 update one field, while 4 and 5 each update another. Cells in
				' other columns are still restyled and toggled, but nothing is written.
				If columnIndex = 3 Or columnIndex = 2 Then 'Element name
					' The Like pattern with a leading % matches rows whose value ends with the
					' key. When any row matches, the update filters on one column; otherwise it
					' filters on another.
					If _dataSet.Tables("2yb966srjoakjl5?11=8fuo4kinxg@i                S6msb${*3;q{m>1~bgh/42~").Select("S6msb$={{3;q|n}?1~bgh/42~ Like '%" & SessionState.ToStr(nodeKey) & "'").Length > 0 Then
						_command2.CommandText = ("Update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set S6msb$={{3;q|n}?1~bgh/42~ = ? where S6msb$ = ?")
						' The value is added before the key, which is the order of the two ?
						' placeholders in the command text.
						_command2.Parameters.AddWithValue("S6msb$={{3;q|n}?1~bgh/42~", CStr(dc.Tag(0)))
						_command2.Parameters.AddWithValue("S6msb$", SessionState.ToStr(nodeKey))
						' The connection status is shown as a critical message unless the update
						' reported affected rows or the status is empty.
						If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "Update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set S6msb$={{3;q|n}?1~bgh/42~ = ? where S6msb$ = ?", AppSettings.ConnectionStatus, SessionState.SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
							Dim result As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Critical)
						End If
						' Reloads after every updated cell, so a selection of three cells reloads
						' three times.
						RefreshTaxonomyData()
					Else
						_command2.CommandText = ("update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set S6msb$={{3;q|n}?1~bgh/42~ = ? where    S6msb${*3;q{m>1~bgh/42~ = ?")
						Dim paramKey As OleDbParameter
						paramKey = _command2.Parameters.AddWithValue("S6msb$={*3;q{m>1~bgh/42~", nodeKey)
						Dim valueParam = New OleDbParameter
						valueParam = _command2.Parameters.AddWithValue("S6msb$={{3;q|n}?1~bgh/42~", dc.Tag(0))
						If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set S6msb$={{3;q|n}?1~bgh/42~ = ? where    S6msb${*3;q{m>1~bgh/42~ = ?", AppSettings.ConnectionStatus, SessionState.SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
							Dim result As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Critical)
						End If
						RefreshTaxonomyData()
					End If
				ElseIf columnIndex = 4 Then 'code name
					' Uses the same lookup and pair of updates as columns 2 and 3, but writes a
					' different field.
					If _dataSet.Tables("2yb966srjoakjl5?11=8fuo4kinxg@i                S6msb${*3;q{m>1~bgh/42~").Select("S6msb$={{3;q|n}?1~bgh/42~ Like '%" & SessionState.ToStr(nodeKey) & "'").Length > 0 Then
						_command2.CommandText = ("Update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{{3;q|n}?1~bgh/42~ = ? where S6msb$ = ?")
						_command2.Parameters.AddWithValue("HZ{{3;q|n}?1~bgh/42~", CStr(dc.Tag(0)))
						_command2.Parameters.AddWithValue("S6msb$", SessionState.ToStr(nodeKey))
						If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "Update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{{3;q|n}?1~bgh/42~ = ? where S6msb$ = ?", AppSettings.ConnectionStatus, SessionState.SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
							Dim result As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Critical)
						End If
						RefreshTaxonomyData()
					Else
						_command2.CommandText = ("update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{{3;q|n}?1~bgh/42~ = ? where    S6msb${*3;q{m>1~bgh/42~ = ?")
						Dim paramKey As OleDbParameter
						paramKey = _command2.Parameters.AddWithValue("S6msb$={*3;q{m>1~bgh/42~", nodeKey)
						Dim valueParam = New OleDbParameter
						valueParam = _command2.Parameters.AddWithValue("HZ{{3;q|n}?1~bgh/42~", dc.Tag(0))
						If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{{3;q|n}?1~bgh/42~ = ? where    S6msb${*3;q{m>1~bgh/42~ = ?", AppSettings.ConnectionStatus, SessionState.SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
							Dim result As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Critical)
						End If
						RefreshTaxonomyData()
					End If
				ElseIf columnIndex = 5 Then 'data type
					' Uses the same lookup and pair of updates again, writing the third field.
					If _dataSet.Tables("2yb966srjoakjl5?11=8fuo4kinxg@i                S6msb${*3;q{m>1~bgh/42~").Select("S6msb$={{3;q|n}?1~bgh/42~ Like '%" & SessionState.ToStr(nodeKey) & "'").Length > 0 Then
						_command2.CommandText = ("Update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{i=<27?:?m}?9~bgh/42~ = ? where S6msb$ = ?")
						_command2.Parameters.AddWithValue("HZ{i=<27?:?m}?9~bgh/42~", CStr(dc.Tag(0)))
						_command2.Parameters.AddWithValue("S6msb$", SessionState.ToStr(nodeKey))
						If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "Update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{i=<27?:?m}?9~bgh/42~ = ? where S6msb$ = ?", AppSettings.ConnectionStatus, SessionState.SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
							Dim result As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Critical)
						End If
						RefreshTaxonomyData()
					Else
						_command2.CommandText = ("update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{i=<27?:?m}?9~bgh/42~ = ? where    S6msb${*3;q{m>1~bgh/42~ = ?")
						Dim paramKey As OleDbParameter
						paramKey = _command2.Parameters.AddWithValue("S6msb$={*3;q{m>1~bgh/42~", nodeKey)
						Dim valueParam = New OleDbParameter
						valueParam = _command2.Parameters.AddWithValue("HZ{i=<27?:?m}?9~bgh/42~", dc.Tag(0))
						If Not (CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "update 2yb966srjoakjl5?11=8fuo4kinxg@i@}n}~imy~~2zmtb5uk8fuo4kinxg set HZ{i=<27?:?m}?9~bgh/42~ = ? where    S6msb${*3;q{m>1~bgh/42~ = ?", AppSettings.ConnectionStatus, SessionState.SerializeCommand(_command2))) > 0 Or CStr(AppSettings.ConnectionStatus) = "") Then
							Dim result As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, MsgBoxStyle.Critical)
						End If
						RefreshTaxonomyData()
					End If
				End If

			Next
		Catch ex As Exception
		End Try

	End Sub

End Class
