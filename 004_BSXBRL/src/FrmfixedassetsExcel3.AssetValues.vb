' Rewrites stored amounts for a tree of asset placeholder rows that is held in in-memory DataSets,
' sending every statement through _backupServer. UpdateAssetValues asks FindAssetValue for a
' qualifier placeholder and writes Amount against that placeholder's child rows. It then reloads
' _additionDataSet and calls ProcessRecords. ProcessRecords walks down the tree one level per
' call: for each child it sums value-times-factor products, writes that sum for every related key,
' reloads a cached DataSet and recurses. GetRelatedAssetKeys and GetCategoryAssetKeys split a
' parent's child rows by whether a key column contains a marker text, and differ only in the
' period they filter on. _additionDataSet and _categoryData are replaced during the walk, so
' lookups made after a write see freshly loaded rows.
Imports System.ComponentModel
Partial Public Class FrmfixedassetsExcel3
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Schedule picks one of two branches by comparing it with codes derived from
	''' AppSettings.Original and AppSettings.Current. Any other Schedule value does nothing past the
	''' initial connection set-up. cmd is only handed on to the recursive calls. Type steers both
	''' which keys GetRelatedAssetKeys returns and which statement pair and cache are used.
	''' </summary>
	Private Sub ProcessRecords(Parent_Account_id As String, ByRef cmd As OleDbCommand,
										  Schedule As Integer, Optional Type As String = "")

		' The connection is set up once before either branch. Inside the loops it is set up again
		' before each later statement or load.
		_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(64508))

		Dim sSql As String

		' In the Original branch, both values of Type lead to writes. A Type equal to the marker
		' text sums from _additionDataSet and reloads it. Any other Type sums from _categoryData,
		' uses a second statement pair and reloads _categoryData instead.
		If Schedule = AppHelpers.TextNumberParser.GetCode(AppHelpers.AppSettings.Original) Then

			' Any other exception ends this level and is shown in a message box. Rows already
			' written stay written.
			Try
				' Picks the children of Parent_Account_id that carry the current _assetIndex. When
				' no row matches, the loop body never runs, and that is what ends the recursion at
				' a leaf.
				Dim parentaccounts() As DataRow = _assetData.Tables(AppHelpers.EnumLookup.GetInt(64512)).Select(AppHelpers.ManifestDataHolder.GetString2(45226) & Parent_Account_id & AppHelpers.ManifestDataHolder.GetString2(45892) & AppHelpers.IndexFormatter.ToText(_assetIndex))

				For Each ro As DataRow In parentaccounts
					Dim Placeholderrow As DataRow
					Try
						' Takes one element of the Select result by a fixed index. If nothing
						' matches, the index access throws, and the catch below skips just this
						' child.
						Placeholderrow = _assetData.Tables(AppHelpers.EnumLookup.GetInt(64520)).Select(AppHelpers.ManifestDataHolder.GetString2(46450) & AppHelpers.KeyConverter.ToKey(ro(AppHelpers.ManifestDataHolder.GetString2(46484))))(AppHelpers.EnumLookup.GetInt(64524))

						' Children whose placeholder field converts to either of two constants are
						' skipped with no write. Because Or is not short-circuiting, both
						' conversions always run.
						If AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(46484))))) = AppHelpers.EnumLookup.GetConstant(64528) Or AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(46484))))) = AppHelpers.EnumLookup.GetConstant(64536) Then
							Continue For
						End If

					Catch ex As Exception
						' A missing placeholder or a failed conversion drops only this child. The
						' loop carries on with the next parent row.
						Placeholderrow = Nothing
						Continue For
					End Try

					' as3 is reset for every child, so each child's total is built only from its
					' own rw rows.
					Dim as3 As Double = AppHelpers.EnumLookup.GetConstant(64544)
					' rw holds the rows whose field matches this placeholder's key column. Each of
					' those rows adds at most one product to as3.
					Dim rw() As DataRow = _assetData.Tables(AppHelpers.EnumLookup.GetInt(64552)).Select(AppHelpers.ManifestDataHolder.GetString2(46501) & AppHelpers.KeyConverter.ToKey(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(26016))))
					For Each dr As DataRow In rw
						' Tries the related keys of dr in order and stops at the first key that
						' yields a product. For example, if key 7 has no addition row and key 9
						' has value 200 with a factor of 0.25 in dr, key 7 is skipped and as3
						' grows by 50.
						For Each childId As Integer In GetRelatedAssetKeys(AppHelpers.StringConverter.ToText(dr(AppHelpers.ManifestDataHolder.GetString2(25774))), Type)
							If AppHelpers.StringComparer.CompareString(Type, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(64560) <> 0) = 0 Then
								' With the marker Type, a key is passed over when no addition row
								' exists for it or when its product equals the constant. Otherwise
								' the product is added, and Exit For moves on to the next dr.
								If _additionDataSet.Tables(AppHelpers.EnumLookup.GetInt(64564)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId)).Length <= AppHelpers.EnumLookup.GetInt(64568) OrElse AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_additionDataSet.Tables(AppHelpers.EnumLookup.GetInt(64572)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId))(AppHelpers.EnumLookup.GetInt(64576))(AppHelpers.ManifestDataHolder.GetString2(43218)))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(dr(AppHelpers.ManifestDataHolder.GetString2(46524)))) = AppHelpers.EnumLookup.GetConstant(64580) Then
									Continue For
								End If
								as3 = as3 + AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_additionDataSet.Tables(AppHelpers.EnumLookup.GetInt(64588)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId))(AppHelpers.EnumLookup.GetInt(64592))(AppHelpers.ManifestDataHolder.GetString2(43218)))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(dr(AppHelpers.ManifestDataHolder.GetString2(46524))))
								Exit For
							End If
							' With any other Type, the value comes from _categoryData instead. A
							' key is counted only when a row exists for it and its product differs
							' from the constant.
							If _categoryData.Tables(AppHelpers.EnumLookup.GetInt(64596)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId)).Length > AppHelpers.EnumLookup.GetInt(64600) Then
								If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_categoryData.Tables(AppHelpers.EnumLookup.GetInt(64604)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId))(AppHelpers.EnumLookup.GetInt(64608))(AppHelpers.ManifestDataHolder.GetString2(43218)))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(dr(AppHelpers.ManifestDataHolder.GetString2(46524)))) <> AppHelpers.EnumLookup.GetConstant(64612) Then
									as3 = as3 + AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_categoryData.Tables(AppHelpers.EnumLookup.GetInt(64620)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId))(AppHelpers.EnumLookup.GetInt(64624))(AppHelpers.ManifestDataHolder.GetString2(43218)))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(dr(AppHelpers.ManifestDataHolder.GetString2(46524))))
									Exit For
								End If
							End If
						Next
					Next dr

					' The same as3 total is written for every key related to the placeholder row.
					' Each key then also starts its own recursive walk.
					For Each ds As Integer In GetRelatedAssetKeys(AppHelpers.StringConverter.ToText(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(25774))), Type)
						If AppHelpers.StringComparer.CompareString(Type, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(64632) <> 0) = 0 Then
							' The first statement of the pair uses only the key. The second one,
							' built further down, carries as3 as formatted by DoubleFormatter.
							sSql = AppHelpers.ManifestDataHolder.GetString2(45611) & AppHelpers.IndexFormatter.ToText(ds) & AppHelpers.ManifestDataHolder.GetString2(43345)
							' A failed statement only shows ConnectionStatus in a message box. The
							' steps that follow, including the recursion, still run.
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(64636), AppHelpers.EnumLookup.GetInt(64640) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(64644) <> 0) = AppHelpers.EnumLookup.GetInt(64648))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							' The connection is set up again before the second statement of the
							' pair.
							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(64652))

							sSql = AppHelpers.ManifestDataHolder.GetString2(46273) & AppHelpers.IndexFormatter.ToText(ds) & AppHelpers.ManifestDataHolder.GetString2(43338) & AppHelpers.DoubleFormatter.ToText(as3) & AppHelpers.ManifestDataHolder.GetString2(46171)
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(64680), AppHelpers.EnumLookup.GetInt(64684) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(64688) <> 0) = AppHelpers.EnumLookup.GetInt(64692))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(64696))
							' The cache is replaced and refilled after the writes, so the
							' recursive call below reads addition rows that include them.
							_additionDataSet = New DataSet
							sSql = AppHelpers.ManifestDataHolder.GetString2(45062)
							_backupServer.GetDataSet(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, _additionDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))

							' The placeholder's field becomes the parent id for the next level.
							' The call sits inside the key loop, so a placeholder with three
							' related keys walks its subtree three times.
							ProcessRecords(AppHelpers.StringConverter.ToText(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(25774))), cmd, Schedule, Type)
						Else
							' This non-marker path uses a different statement pair. Afterwards it
							' refreshes _categoryData, which is the cache the non-marker sums read
							' from.
							sSql = AppHelpers.ManifestDataHolder.GetString2(45526) & AppHelpers.IndexFormatter.ToText(ds) & AppHelpers.ManifestDataHolder.GetString2(43345)
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(64700), AppHelpers.EnumLookup.GetInt(64704) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(64708) <> 0) = AppHelpers.EnumLookup.GetInt(64712))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(64716))

							sSql = AppHelpers.ManifestDataHolder.GetString2(46066) & AppHelpers.IndexFormatter.ToText(ds) & AppHelpers.ManifestDataHolder.GetString2(43338) & AppHelpers.DoubleFormatter.ToText(as3) & AppHelpers.ManifestDataHolder.GetString2(46171)
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(64744), AppHelpers.EnumLookup.GetInt(64748) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(64752) <> 0) = AppHelpers.EnumLookup.GetInt(64756))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							' _categoryData is replaced here, so the recursive call sums from the
							' rows just written.
							_categoryData = New DataSet
							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(64760))
							sSql = AppHelpers.ManifestDataHolder.GetString2(44984)
							_backupServer.GetDataSet(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, _categoryData, AppHelpers.ManifestDataHolder.GetString2(45037))

							ProcessRecords(AppHelpers.StringConverter.ToText(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(25774))), cmd, Schedule, Type)
						End If
					Next
				Next
			Catch ex As Exception
				' The exception stops at this level, so a caller one level up carries on with its
				' next key or child.
				MessageBox.Show(ex.Message)
			End Try

		ElseIf Schedule = AppHelpers.TextNumberParser.GetCode(AppHelpers.AppSettings.Current) Then

			' The Current branch acts only when Type differs from the marker text. With the marker
			' Type, as3 stays at its starting constant and nothing is written or recursed.
			Try
				' The same parent and _assetIndex filter as the Original branch is applied, so
				' both branches walk the same set of children.
				Dim parentaccounts() As DataRow = _assetData.Tables(AppHelpers.EnumLookup.GetInt(64768)).Select(AppHelpers.ManifestDataHolder.GetString2(45226) & Parent_Account_id & AppHelpers.ManifestDataHolder.GetString2(45892) & AppHelpers.IndexFormatter.ToText(_assetIndex))
				For Each ro As DataRow In parentaccounts
					Dim Placeholderrow As DataRow
					Try
						' A lookup that finds no row throws here. The catch below skips only that
						' child.
						Placeholderrow = _assetData.Tables(AppHelpers.EnumLookup.GetInt(64776)).Select(AppHelpers.ManifestDataHolder.GetString2(46450) & AppHelpers.KeyConverter.ToKey(ro(AppHelpers.ManifestDataHolder.GetString2(46484))))(AppHelpers.EnumLookup.GetInt(64780))
						If AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(46484))))) = AppHelpers.EnumLookup.GetConstant(64784) Or AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(46484))))) = AppHelpers.EnumLookup.GetConstant(64792) Then
							Continue For
						End If
					Catch ex As Exception
						Placeholderrow = Nothing
						Continue For
					End Try

					' The accumulator is reset for each child, the same way as in the Original
					' branch.
					Dim as3 As Double = AppHelpers.EnumLookup.GetConstant(64800)
					Dim rw() As DataRow = _assetData.Tables(AppHelpers.EnumLookup.GetInt(64808)).Select(AppHelpers.ManifestDataHolder.GetString2(46501) & AppHelpers.KeyConverter.ToKey(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(26016))))
					For Each dr As DataRow In rw
						For Each childId As Integer In GetRelatedAssetKeys(AppHelpers.StringConverter.ToText(dr(AppHelpers.ManifestDataHolder.GetString2(25774))), Type)
							' Only _additionDataSet is read here, even though Type is not the
							' marker. This differs from the Original branch, which reads
							' _categoryData for a non-marker Type.
							If AppHelpers.StringComparer.CompareString(Type, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(64816) <> 0) <> 0 Then
								' A key counts only when an addition row exists for it and its
								' product differs from the constant. Otherwise the next related
								' key of dr is tried.
								If _additionDataSet.Tables(AppHelpers.EnumLookup.GetInt(64820)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId)).Length > AppHelpers.EnumLookup.GetInt(64824) Then
									If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_additionDataSet.Tables(AppHelpers.EnumLookup.GetInt(64828)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId))(AppHelpers.EnumLookup.GetInt(64832))(AppHelpers.ManifestDataHolder.GetString2(43218)))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(dr(AppHelpers.ManifestDataHolder.GetString2(46524)))) <> AppHelpers.EnumLookup.GetConstant(64836) Then
										as3 = as3 + AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(_additionDataSet.Tables(AppHelpers.EnumLookup.GetInt(64844)).Select(AppHelpers.ManifestDataHolder.GetString2(43199) & AppHelpers.IndexBoxer.ToText(childId))(AppHelpers.EnumLookup.GetInt(64848))(AppHelpers.ManifestDataHolder.GetString2(43218)))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(dr(AppHelpers.ManifestDataHolder.GetString2(46524))))
										Exit For
									End If
								End If
							End If
						Next
					Next dr

					' Every related key of the placeholder receives the same total, and each key
					' starts its own recursive call.
					For Each ds As Integer In GetRelatedAssetKeys(AppHelpers.StringConverter.ToText(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(25774))), Type)
						If AppHelpers.StringComparer.CompareString(Type, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(64856) <> 0) <> 0 Then
							' This uses the same statement pair as the Original branch's marker
							' path, but with the opposite Type condition.
							sSql = AppHelpers.ManifestDataHolder.GetString2(45611) & AppHelpers.IndexFormatter.ToText(ds) & AppHelpers.ManifestDataHolder.GetString2(43345)
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(64860), AppHelpers.EnumLookup.GetInt(64864) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(64868) <> 0) = AppHelpers.EnumLookup.GetInt(64872))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(64876))

							sSql = AppHelpers.ManifestDataHolder.GetString2(46273) & AppHelpers.IndexFormatter.ToText(ds) & AppHelpers.ManifestDataHolder.GetString2(43338) & AppHelpers.DoubleFormatter.ToText(as3) & AppHelpers.ManifestDataHolder.GetString2(46171)
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(64904), AppHelpers.EnumLookup.GetInt(64908) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(64912) <> 0) = AppHelpers.EnumLookup.GetInt(64916))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							' _additionDataSet is refilled here so the next level reads the
							' amounts just written. In this branch _categoryData is never
							' reloaded.
							_additionDataSet = New DataSet
							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(64920))
							sSql = AppHelpers.ManifestDataHolder.GetString2(45062)
							_backupServer.GetDataSet(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, _additionDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))

							' The Schedule value is passed down unchanged, so every deeper level
							' stays in this branch.
							ProcessRecords(AppHelpers.StringConverter.ToText(Placeholderrow(AppHelpers.ManifestDataHolder.GetString2(25774))), cmd, Schedule, Type)
						End If
					Next
				Next
			Catch ex As Exception
				' The exception is shown and swallowed, so the caller's loops carry on.
				MessageBox.Show(ex.Message)
			End Try

		End If

	End Sub

	''' <summary>
	''' Returns the key column (as Double) of the children of Parent_Account_id in the _lastPeriod
	''' period. When Type equals the marker text, only rows whose normalised key column contains
	''' that marker are kept. Any other Type keeps only the rows without it, so the two kinds of
	''' call split the children into disjoint sets. Callers loop with an Integer variable, so each
	''' Double is converted as it is read.
	''' </summary>
	Private Function GetRelatedAssetKeys(Parent_Account_id As String, Optional Type As String = "") As ArrayList
		Dim Retarr As ArrayList
		Try
			Retarr = New ArrayList
			If AppHelpers.StringComparer.CompareString(Type, AppHelpers.ManifestDataHolder.GetString2(46543), AppHelpers.EnumLookup.GetInt(64928) <> 0) = 0 Then
				' The filter combines the parent id and _lastPeriod with fixed text fragments.
				Dim CAs() As DataRow = _assetDataSet.Tables(AppHelpers.EnumLookup.GetInt(64932)).Select(AppHelpers.ManifestDataHolder.GetString2(45226) & Parent_Account_id & AppHelpers.ManifestDataHolder.GetString2(46588) & AppHelpers.IndexBoxer.ToText(_lastPeriod) & AppHelpers.ManifestDataHolder.GetString2(46627))
				For Each r As DataRow In CAs
					' The key column is passed through TextNormalizer before the Contains test, so
					' the match runs on normalised text.
					If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(r(AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
						Retarr.Add(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016))))
					End If
				Next
			Else
				Dim CAs() As DataRow = _assetDataSet.Tables(AppHelpers.EnumLookup.GetInt(64968)).Select(AppHelpers.ManifestDataHolder.GetString2(45226) & Parent_Account_id & AppHelpers.ManifestDataHolder.GetString2(46588) & AppHelpers.IndexBoxer.ToText(_lastPeriod) & AppHelpers.ManifestDataHolder.GetString2(46627))
				For Each r As DataRow In CAs
					If Not AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(r(AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
						Retarr.Add(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016))))
					End If
				Next
			End If
		Catch ex As Exception
			' Any failure, such as a bad filter or a missing table, yields an empty list instead
			' of an exception, so the caller's key loop simply does not run.
			Retarr = New ArrayList
		End Try
		Return Retarr
	End Function

	''' <summary>
	''' Works the same way as GetRelatedAssetKeys, but filters on _firstPeriod instead of
	''' _lastPeriod. The same marker rule decides which rows are kept.
	''' </summary>
	Private Function GetCategoryAssetKeys(Parent_Account_id As String, Optional Type As String = "") As ArrayList
		Dim Retarr As ArrayList
		Try
			Retarr = New ArrayList
			If AppHelpers.StringComparer.CompareString(Type, AppHelpers.ManifestDataHolder.GetString2(46543), AppHelpers.EnumLookup.GetInt(65004) <> 0) = 0 Then
				' Only the period field differs from the lookup above; the filter fragments and
				' table index come from separate lookups.
				Dim CAs() As DataRow = _assetDataSet.Tables(AppHelpers.EnumLookup.GetInt(65008)).Select(AppHelpers.ManifestDataHolder.GetString2(45226) & Parent_Account_id & AppHelpers.ManifestDataHolder.GetString2(46588) & AppHelpers.IndexBoxer.ToText(_firstPeriod) & AppHelpers.ManifestDataHolder.GetString2(46627))
				For Each r As DataRow In CAs
					If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(r(AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
						Retarr.Add(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016))))
					End If
				Next
			Else
				Dim CAs() As DataRow = _assetDataSet.Tables(AppHelpers.EnumLookup.GetInt(65044)).Select(AppHelpers.ManifestDataHolder.GetString2(45226) & Parent_Account_id & AppHelpers.ManifestDataHolder.GetString2(46588) & AppHelpers.IndexBoxer.ToText(_firstPeriod) & AppHelpers.ManifestDataHolder.GetString2(46627))
				For Each r As DataRow In CAs
					If Not AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(r(AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
						Retarr.Add(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016))))
					End If
				Next
			End If
		Catch ex As Exception
			' Failures again return an empty list, so callers see no keys rather than an error.
			Retarr = New ArrayList
		End Try
		Return Retarr
	End Function

	''' <summary>
	''' Writes Amount for the rows under the qualifier placeholder that FindAssetValue reports,
	''' reloads the addition data, and then recomputes the tree below each row. Any exception ends
	''' the method and is shown in a message box.
	''' </summary>
	Private Sub UpdateAssetValues(ByVal Amount As Double, ByVal PlaceHolderId As String, ByVal ParentPlaceholderId As String, ByRef cmd As OleDbCommand, ByVal Updatetype As String)

		' Uploadcomment and QualifierPlaceHolderId start empty. If they are still empty after
		' FindAssetValue, nothing below is written or recomputed.
		Dim Uploadcomment As String = ""
		Try
			_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(65080))

			Dim sSql As String
			Dim QualifierPlaceHolderId As String = ""
			FindAssetValue(PlaceHolderId, ParentPlaceholderId, Updatetype, QualifierPlaceHolderId, Uploadcomment)

			If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(QualifierPlaceHolderId), "", AppHelpers.EnumLookup.GetInt(65084) <> 0) <> 0 Then

				' Children of the qualifier are filtered by _firstPeriod, using the same filter
				' fragment that ProcessRecords pairs with _assetIndex.
				Dim CAs() As DataRow = _assetDataSet.Tables(AppHelpers.EnumLookup.GetInt(65088)).Select(AppHelpers.ManifestDataHolder.GetString2(45226) & QualifierPlaceHolderId & AppHelpers.ManifestDataHolder.GetString2(45892) & AppHelpers.IndexFormatter.ToText(_firstPeriod))
				For Each r As DataRow In CAs
					' A marker Uploadcomment writes only rows whose key column contains the
					' marker. A second fixed value, or an empty Uploadcomment, writes only rows
					' without it. Any other value writes nothing but still reaches the recursion
					' below.
					If AppHelpers.StringComparer.CompareString(Uploadcomment, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(65096) <> 0) = 0 Then
						If AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(r(AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then
							' The row's key is turned into a Double and formatted into the first
							' statement. The second statement, built further down, writes Amount
							' itself instead of a computed sum.
							sSql = AppHelpers.ManifestDataHolder.GetString2(46176) & AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016))))
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(65100), AppHelpers.EnumLookup.GetInt(65104) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(65108) <> 0) = AppHelpers.EnumLookup.GetInt(65112))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(65116))

							' Every matching row receives the same Amount.
							sSql = AppHelpers.ManifestDataHolder.GetString2(46273) & AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016)))) & AppHelpers.ManifestDataHolder.GetString2(43338) & AppHelpers.DoubleFormatter.ToText(Amount) & AppHelpers.ManifestDataHolder.GetString2(46171)
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(65144), AppHelpers.EnumLookup.GetInt(65148) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(65152) <> 0) = AppHelpers.EnumLookup.GetInt(65156))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							' Additions are reloaded after each row's writes, so the recursive
							' walk below reads the new amounts.
							_additionDataSet = New DataSet
							sSql = AppHelpers.ManifestDataHolder.GetString2(45062)
							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(65160))
							_backupServer.GetDataSet(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, _additionDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))
						End If
					ElseIf AppHelpers.StringComparer.CompareString(Uploadcomment, AppHelpers.ManifestDataHolder.GetString2(46394), AppHelpers.EnumLookup.GetInt(65164) <> 0) = AppHelpers.EnumLookup.GetInt(65168) Or AppHelpers.StringComparer.CompareString(Uploadcomment, "", AppHelpers.EnumLookup.GetInt(65172) <> 0) = AppHelpers.EnumLookup.GetInt(65176) Then
						If Not AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(r(AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then
							sSql = AppHelpers.ManifestDataHolder.GetString2(46176) & AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016))))
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(65180), AppHelpers.EnumLookup.GetInt(65184) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(65188) <> 0) = AppHelpers.EnumLookup.GetInt(65192))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							' In this path the second statement is built before the connection is
							' set up again. The steps otherwise run in the same order as in the
							' marker path.
							sSql = AppHelpers.ManifestDataHolder.GetString2(46273) & AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(r(AppHelpers.ManifestDataHolder.GetString2(26016)))) & AppHelpers.ManifestDataHolder.GetString2(43338) & AppHelpers.DoubleFormatter.ToText(Amount) & AppHelpers.ManifestDataHolder.GetString2(46171)
							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(65220))
							If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.NotEqual(_backupServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(65224), AppHelpers.EnumLookup.GetInt(65228) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(65232) <> 0) = AppHelpers.EnumLookup.GetInt(65236))) Then
								MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
							End If

							_additionDataSet = New DataSet
							sSql = AppHelpers.ManifestDataHolder.GetString2(45062)
							_backupServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.CompanyId & AppHelpers.ManifestDataHolder.GetString2(45517), AppHelpers.AppPaths2.GetYear(), AppHelpers.EnumLookup.GetInt(65240))
							_backupServer.GetDataSet(AppHelpers.AppSettings.Connection, sSql, AppHelpers.AppSettings.ConnectionStatus, _additionDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))
						End If
					End If

					' A PlaceHolderId equal to one fixed text skips the subtree recomputation,
					' leaving only the direct writes. Otherwise ProcessRecords receives a code
					' derived from AppSettings.Current, with Uploadcomment as Type. The Current
					' branch checks Type against the same marker text used above.
					If AppHelpers.StringComparer.CompareString(PlaceHolderId, AppHelpers.ManifestDataHolder.GetString2(46429), AppHelpers.EnumLookup.GetInt(65244) <> 0) <> 0 Then
						ProcessRecords(AppHelpers.StringConverter.ToText(r(AppHelpers.ManifestDataHolder.GetString2(25774))), cmd, AppHelpers.CodeConverter.ToCode(AppHelpers.AppSettings.Current), Uploadcomment)
					End If
				Next

			End If
		Catch ex As Exception
			' The exception ends the row loop. Writes already made for earlier rows stay in place.
			MessageBox.Show(ex.Message)
		End Try

	End Sub
End Class
