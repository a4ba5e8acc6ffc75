' Fills the form's date pickers and text fields from rows of ModelDataSet, finds and selects nodes
' in the tgv_Taxonomy tree grid by stored position paths, and runs the save routine behind
' Button3. The form shares state across these methods: ModelDataSet tables, the _levelLookup table
' that maps names to path strings, the _footNoteNodes entries, the _changedNodes list and values
' in App.AppSettings. Saving runs ValidateInputs and CountSectionRows first. It then runs one or
' two remote commands for each footnote entry and writes matching values into tree cells through
' FindTreeNode. After that it sets indent and tab settings from the rounding level, and only then
' fills the report rows, starts progress and exports the grid. Key and focus events on the tree
' open a search dialog whose chosen name is selected again through SelectTaxonomyNode.
Imports BrasatiaDownload.Ext
Imports System.ComponentModel
Imports Web.Ziper.Compress
Imports System.IO

Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delegate type for a routine that takes no arguments and returns nothing.
    ''' </summary>
    Delegate Sub DoProcess()

    ''' <summary>
    ''' Each block reads a control's Tag and builds a filter from it with FilterBuilder2, together
    ''' with two manifest strings and a format setting. It selects matching rows from one
    ''' ModelDataSet table. When more rows match than a keyed threshold, it sets the control's
    ''' enabled state from a keyed flag and writes in a cleaned column value from a keyed row.
    ''' Blocks run in order inside one Try, so an exception leaves earlier controls updated and
    ''' later ones untouched.
    ''' </summary>
    Private Sub ValidateDateFields()
        Try
            ' dt is used only by the first check; every later block looks the table up again with
            ' the same calls, so the count and the read in a block both see the same rows.
            Dim dt As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827))
            ' Appending "" turns a Nothing result from BuildFilter into an empty string, so Select
            ' gets a string filter.
            Dim mdt As String = App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CStart))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & ""

            ' Only the row count is used here; the same filter is run again below to read the
            ' value.
            If App.RowSelector2.Select(dt, mdt).Length > App.ManifestKeyHolder.GetInt(592876) Then
                App.ControlEnabler.SetEnabled(dte_CStart, App.ManifestKeyHolder.GetInt(592880) <> 0)
                ' The value comes from the column named by a manifest string, read from the row at
                ' a keyed index of the selected rows. SessionState.Clean is applied before the
                ' picker is set.
                App.PickerValueSetter.SetValue(dte_CStart, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CStart))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "")(App.ManifestKeyHolder.GetInt(592884)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CMeetng))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "").Length > App.ManifestKeyHolder.GetInt(592888) Then
                App.ControlEnabler.SetEnabled(dte_CMeetng, App.ManifestKeyHolder.GetInt(592892) <> 0)
                App.PickerValueSetter.SetValue(dte_CMeetng, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CMeetng))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "")(App.ManifestKeyHolder.GetInt(592896)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            ' The P-prefixed pickers pass DefaultNumberFormat as the fourth filter part, while the
            ' C-prefixed ones and the two text boxes pass DefaultDateFormat; changing the format
            ' setting therefore changes which rows each group matches.
            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_PStart))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultNumberFormat) & "").Length > App.ManifestKeyHolder.GetInt(592900) Then
                App.ControlEnabler.SetEnabled(dte_PStart, App.ManifestKeyHolder.GetInt(592904) <> 0)
                App.PickerValueSetter.SetValue(dte_PStart, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_PStart))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultNumberFormat) & "")(App.ManifestKeyHolder.GetInt(592908)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_PEnd))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultNumberFormat) & "").Length > App.ManifestKeyHolder.GetInt(592912) Then
                App.ControlEnabler.SetEnabled(dte_PEnd, App.ManifestKeyHolder.GetInt(592916) <> 0)
                App.PickerValueSetter.SetValue(dte_PEnd, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_PEnd))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultNumberFormat) & "")(App.ManifestKeyHolder.GetInt(592920)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_PMeetng))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultNumberFormat) & "").Length > App.ManifestKeyHolder.GetInt(592924) Then
                App.ControlEnabler.SetEnabled(dte_PMeetng, App.ManifestKeyHolder.GetInt(592928) <> 0)
                App.PickerValueSetter.SetValue(dte_PMeetng, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_PMeetng))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultNumberFormat) & "")(App.ManifestKeyHolder.GetInt(592932)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            ' dte_CEnd comes after the P fields but follows the date-format pattern of the other C
            ' fields.
            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CEnd))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "").Length > App.ManifestKeyHolder.GetInt(592936) Then
                App.ControlEnabler.SetEnabled(dte_CEnd, App.ManifestKeyHolder.GetInt(592940) <> 0)
                App.PickerValueSetter.SetValue(dte_CEnd, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CEnd))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "")(App.ManifestKeyHolder.GetInt(592944)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            ' The text boxes get their value through ControlTextWriter, and this one has no
            ' enabled-state change.
            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(txt_period))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "").Length > App.ManifestKeyHolder.GetInt(592948) Then
                App.ControlTextWriter.SetText(txt_period, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(txt_period))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "")(App.ManifestKeyHolder.GetInt(592952)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            ' txt_Srn1 is the only field with an Else branch, so SrnCheckBox and txt_Srn1 are set
            ' on both paths: from the row when one matches, or cleared with other keyed flags when
            ' none does.
            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(txt_Srn1))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "").Length > App.ManifestKeyHolder.GetInt(592956) Then
                App.ControlTextWriter.SetText(txt_Srn1, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(txt_Srn1))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "")(App.ManifestKeyHolder.GetInt(592960)), App.ManifestDataHolder.GetString2(19943)))))
                ' If this call changes SrnCheckBox.Checked, SrnCheckChanged also runs and sets
                ' txt_Srn1's enabled state and back color; the next line then sets the enabled
                ' state once more.
                App.CheckBoxStateSetter.SetChecked(SrnCheckBox, App.ManifestKeyHolder.GetInt(592964) <> 0)
                App.EnabledStateSetter.SetEnabled(txt_Srn1, App.ManifestKeyHolder.GetInt(592968) <> 0)
            Else
                ' The text is cleared before the checkbox changes, so a stale serial value is not
                ' left behind when no row exists.
                App.ControlTextWriter.SetText(txt_Srn1, "")
                App.CheckBoxStateSetter.SetChecked(SrnCheckBox, App.ManifestKeyHolder.GetInt(592972) <> 0)
                App.EnabledStateSetter.SetEnabled(txt_Srn1, App.ManifestKeyHolder.GetInt(592976) <> 0)
            End If

            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CClosureStart))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "").Length > App.ManifestKeyHolder.GetInt(592980) Then
                App.ControlEnabler.SetEnabled(dte_CClosureStart, App.ManifestKeyHolder.GetInt(592984) <> 0)
                App.PickerValueSetter.SetValue(dte_CClosureStart, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CClosureStart))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "")(App.ManifestKeyHolder.GetInt(592988)), App.ManifestDataHolder.GetString2(19943)))))
            End If

            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CClosureEnd))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "").Length > App.ManifestKeyHolder.GetInt(592992) Then
                App.ControlEnabler.SetEnabled(dte_CClosureEnd, App.ManifestKeyHolder.GetInt(592996) <> 0)
                App.PickerValueSetter.SetValue(dte_CClosureEnd, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(618984), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ControlTagReader2.GetTag(dte_CClosureEnd))), App.ManifestDataHolder.GetString2(42244), App.AppSettings.DefaultDateFormat) & "")(App.ManifestKeyHolder.GetInt(593000)), App.ManifestDataHolder.GetString2(19943)))))
            End If

        Catch ex As Exception
            ' The error is logged and passed to ErrorHandler.Recover with no message box, so a
            ' failed field fill is not reported on screen.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up contextName in _levelLookup to get a path string and splits it on one separator
    ''' character. Each non-empty part is used as a child index to walk down the tree. cellValue is
    ''' written into one of two cells of the node that is reached. The node is returned only when
    ''' one of its cells equals contextName; otherwise the result is Nothing. Callers in the save
    ''' loop use it for the cell write.
    ''' </summary>
    Private Function FindTreeNode(ByVal contextName As String, ByVal cellValue As String, ByVal contextType As String) As AdvancedDataGridView.TreeGridNode

        Dim nodePath As String = App.StringConverter.ToText(App.HashLookup.GetValue(_levelLookup, contextName))
        ' A name with no stored path returns Nothing before any tree access, and no cell is
        ' written.
        If nodePath Is Nothing Then Return Nothing
        ' The separator array's size, the slot filled and the character code all come from keyed
        ' integers.
        Dim separators(App.ManifestKeyHolder.GetInt(593004) - 1) As Char
        separators(App.ManifestKeyHolder.GetInt(593008)) = ChrW(App.ManifestKeyHolder.GetInt(593012))
        Dim pathParts As Array = App.StringSplitter2.Split(nodePath, separators)

        Dim node As AdvancedDataGridView.TreeGridNode = Nothing
        Try
            ' The start index, end index and step all come from keyed integers, with the start
            ' offset from the part count; the walk visits parts in whatever order these values
            ' give.
            For index As Integer = App.ArrayLengthReader.GetLength(pathParts) - App.ManifestKeyHolder.GetInt(593016) To App.ManifestKeyHolder.GetInt(593028) Step App.ManifestKeyHolder.GetInt(593024)
                ' Empty parts are skipped, so adjacent separators do not move the position in the
                ' tree.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.ArrayAccess.GetItem(pathParts, index)))), "", App.ManifestKeyHolder.GetInt(593020) <> 0) <> 0 Then
                    If Not (node Is Nothing) Then
                        ' Each part is read as a Double, rounded with IntegerConverter.RoundValue
                        ' and truncated by Fix to give a child index. For example, walked parts
                        ' "2" then "0" reach tgv_Taxonomy.Nodes(2).Nodes(0).
                        node = node.Nodes(CInt(Fix(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.ArrayAccess.GetItem(pathParts, index)))))))
                    Else
                        ' The first non-empty part indexes the grid's top-level nodes; only later
                        ' parts index children.
                        node = tgv_Taxonomy.Nodes(CInt(Fix(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.ArrayAccess.GetItem(pathParts, index)))))))
                    End If
                End If
            Next
            ' contextType is compared with the normalized date-format setting and then with the
            ' number-format setting. Each match writes to a different keyed cell, and any other
            ' type writes nothing.
            If App.StringComparer.CompareString(contextType, App.TextConverter.Normalize(App.AppSettings.DefaultDateFormat), App.ManifestKeyHolder.GetInt(593032) <> 0) = 0 Then
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(593036)), App.SessionState.Clean(cellValue))
            ElseIf App.StringComparer.CompareString(contextType, App.TextConverter.Normalize(App.AppSettings.DefaultNumberFormat), App.ManifestKeyHolder.GetInt(593040) <> 0) = 0 Then
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(593044)), App.SessionState.Clean(cellValue))
            End If
        Catch ex As Exception
            ' Failures during the walk or the write are logged and recovered, and execution
            ' continues to the name check below with whatever node was reached.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try

        ' The cell is read through a late-bound index call on the node's Cells with a single keyed
        ' argument, and the result is compared with contextName using a keyed compare flag.
        Dim nodeCells As Object = App.NodeAccessor.GetCells(node)
        Dim args(App.ManifestKeyHolder.GetInt(593048) - 1) As Object
        args(App.ManifestKeyHolder.GetInt(593052)) = App.ManifestKeyHolder.GetInt(593056)
        If App.ConditionalEqualityChecker.IsEqual(App.LateIndexReader.InvokeGet(nodeCells, args, Nothing), contextName, App.ManifestKeyHolder.GetInt(593060) <> 0) Then
            Return node
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Walks from the given node up through Parent and stops at the first node whose keyed cell
    ''' equals a manifest marker string. The loop ends only there, so the marker must be on the
    ''' node's ancestor chain. At each step the node's cell value is joined into the path, but only
    ''' when the parent's key has more rows than a threshold in one ModelDataSet table.
    ''' </summary>
    Private Function BuildNodePath(ByVal node As AdvancedDataGridView.TreeGridNode) As String
        Dim path As String = ""
        Do
            If App.ConditionalEqualityChecker.IsEqual(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(593064))), App.ManifestDataHolder.GetString2(76340), App.ManifestKeyHolder.GetInt(593068) <> 0) Then
                Exit Do
            End If
            ' The table and filter column are fetched again on every pass; they do not depend on
            ' the current node.
            Dim table As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277))
            Dim filterColumn As String = App.ManifestDataHolder.GetString2(26326)
            Dim parentCells As Object = App.NodeAccessor.GetCells(node.Parent)
            Dim args(App.ManifestKeyHolder.GetInt(593072) - 1) As Object
            args(App.ManifestKeyHolder.GetInt(593076)) = App.ManifestKeyHolder.GetInt(593080)
            ' The parent's cell is converted to Double and formatted back to text, so the filter
            ' uses the number's formatted form rather than the raw cell text.
            If App.RowSelector2.Select(table, App.FilterBuilder.BuildFilter(filterColumn, App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(parentCells, args, Nothing)))))).Length > App.ManifestKeyHolder.GetInt(593084) Then
                ' The path built so far, a manifest separator string and the current node's cell
                ' value are combined into the new path.
                path = App.StringConverter.ToText(App.StringJoiner2.Join(App.FilterBuilder.BuildFilter(path, App.ManifestDataHolder.GetString2(12799)), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(593088)))))
            End If
            ' Moving to Parent happens on every pass, whether or not the node added anything to
            ' the path.
            node = node.Parent
        Loop
        Return path
    End Function

    ''' <summary>
    ''' Selects rows of the same table BuildNodePath uses, where the serial column equals serialNo
    ''' as text. It takes the row at a keyed index and returns a cleaned value from one named
    ''' column. When fewer rows match than that index needs, the array index throws, and nothing
    ''' here catches it. ReadRowValue2 to ReadRowValue10 repeat this, changing only the row-index
    ''' key and the column read.
    ''' </summary>
    Private Function ReadRowValue1(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593092)), App.ManifestDataHolder.GetString2(395355))))
    End Function

    ''' <summary>
    ''' Same lookup as ReadRowValue1, reading a different column.
    ''' </summary>
    Private Function ReadRowValue2(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593096)), App.ManifestDataHolder.GetString2(395374))))
    End Function

    Private Function ReadRowValue3(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593100)), App.ManifestDataHolder.GetString2(218176))))
    End Function

    ''' <summary>
    ''' Same serial-number lookup; only the column string and row key differ.
    ''' </summary>
    Private Function ReadRowValue4(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593104)), App.ManifestDataHolder.GetString2(79519))))
    End Function

    Private Function ReadRowValue5(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593108)), App.ManifestDataHolder.GetString2(79502))))
    End Function

    ''' <summary>
    ''' Same serial-number lookup; only the column string and row key differ.
    ''' </summary>
    Private Function ReadRowValue6(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593112)), App.ManifestDataHolder.GetString2(219576))))
    End Function

    Private Function ReadRowValue7(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593116)), App.ManifestDataHolder.GetString2(128456))))
    End Function

    ''' <summary>
    ''' Same serial-number lookup; only the column string and row key differ.
    ''' </summary>
    Private Function ReadRowValue8(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593120)), App.ManifestDataHolder.GetString2(28060))))
    End Function

    Private Function ReadRowValue9(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593124)), App.ManifestDataHolder.GetString2(395395))))
    End Function

    ''' <summary>
    ''' Same serial-number lookup; only the column string and row key differ.
    ''' </summary>
    Private Function ReadRowValue10(ByVal serialNo As Integer) As String
        Return App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(26277)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexBoxer.ToText(serialNo)))(App.ManifestKeyHolder.GetInt(593128)), App.ManifestDataHolder.GetString2(219702))))
    End Function

    ''' <summary>
    ''' Handles Button3. The order is fixed: validation and section counting run first. Next comes a
    ''' CompanyName check that sets ReportPath, then the remote command loop over _footNoteNodes.
    ''' Then the rounding level sets IndentLevel and TabWidth, and finally report rows are filled
    ''' and the grid is exported. Any exception stops the remaining steps, is logged and is shown as
    ''' a formatted message.
    ''' </summary>
    Private Sub SaveAndLoadTaxonomy(ByVal obj As Object, ByVal ars As EventArgs) Handles Button3.Click

        Try

            ' Failed validation leaves all settings and the database untouched.
            If Not ValidateInputs() Then Exit Sub

            ' CountSectionRows runs before ReportPath is set and before any remote command.
            CountSectionRows()

            ' An empty CompanyName shows a manifest message and stops before any remote work;
            ' otherwise it becomes App.ReportStateOne.ReportPath.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(CompanyName), "", App.ManifestKeyHolder.GetInt(593132) <> 0) <> 0 Then
                App.ReportStateOne.ReportPath = CompanyName
            Else
                Dim msgResult As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(619198))
                Exit Sub
            End If

            ' db_qry combines the connection string, the user name and two manifest strings.
            ' connQuery prefixes it with a manifest string, and If(...,"") gives "" only when
            ' BuildFilter returns Nothing.
            Dim db_qry As String = App.FilterBuilder2.BuildFilter(App.AppSettings.ConnectionString, App.ManifestDataHolder.GetString2(3019), App.AppSettings.UserName, App.ManifestDataHolder.GetString2(223549))
            Dim connQuery As Object = If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(57823), db_qry), "")

            ' These first commands are replaced at the top of every loop pass, so each entry gets
            ' fresh parameter collections.
            Dim oconn As OleDbCommand = App.CommandFactory.CreateCommand()
            Dim oconn2 As OleDbCommand = App.CommandFactory.CreateCommand()

            ' Each entry is an ArrayList whose items are read by keyed positions as command
            ' parameters, the branch flag and FindTreeNode's three arguments.
            For Each arr1 As ArrayList In _footNoteNodes
                oconn = App.CommandFactory.CreateCommand()
                oconn2 = App.CommandFactory.CreateCommand()

                ' OleDb binds parameters by position rather than by name, so the order of the
                ' AddWithValue calls must match the placeholders in the command text.
                App.CommandTextSetter.SetCommandText(oconn, App.ManifestDataHolder.GetString2(633832))
                Dim pcolmn As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(oconn), App.ManifestDataHolder.GetString2(131084), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593136))))
                Dim pcolmn1 As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(oconn), App.ManifestDataHolder.GetString2(131124), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593140))))

                ' The first command's connection string comes from FilterBuilder3 using
                ' ReportFileName and UserName. The second command below uses connQuery instead.
                _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.StartupPath(), App.ManifestKeyHolder.GetInt(593144))

                ' The message is shown only when the affected count is not above a keyed threshold
                ' and the LastMessage comparison does not give a keyed result. VB Or evaluates
                ' both sides, and the loop goes on either way.
                If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(oconn), App.AppSettings.LastMessage, App.SessionState.SerializeCommand(oconn))) > App.ManifestKeyHolder.GetInt(593148) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(593152) <> 0) = App.ManifestKeyHolder.GetInt(593156)) Then
                    Dim msgResult As DialogResult = App.MessageDisplayer.ShowMessage(App.AppSettings.LastMessage)
                End If

                ' An empty flag item sends the entry straight to FindTreeNode. Otherwise the
                ' second command must first return a keyed result. In both cases the returned node
                ' is not used further; the call matters for the cell FindTreeNode writes.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593160))))), "", App.ManifestKeyHolder.GetInt(593164) <> 0) = 0 Then
                    Dim tsr As AdvancedDataGridView.TreeGridNode = FindTreeNode(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593168))), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593172))), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593176))))
                Else

                    ' The second command takes three positional parameters, two of them bound
                    ' under the same parameter names as the first command.
                    App.CommandTextSetter.SetCommandText(oconn2, App.ManifestDataHolder.GetString2(469474))
                    Dim pcolun As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(oconn2), App.ManifestDataHolder.GetString2(131084), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593180))))
                    Dim pcolun1 As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(oconn2), App.ManifestDataHolder.GetString2(37926), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593184))))
                    Dim pcolun2 As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(oconn2), App.ManifestDataHolder.GetString2(131124), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593188))))

                    _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(connQuery), App.AppPaths2.StartupPath(), App.ManifestKeyHolder.GetInt(593192))

                    If App.ResultChecker.IsMatch(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(oconn2), App.AppSettings.LastMessage, App.SessionState.SerializeCommand(oconn2)), App.ManifestKeyHolder.GetInt(593196), App.ManifestKeyHolder.GetInt(593200) <> 0) Then
                        Dim tsr1 As AdvancedDataGridView.TreeGridNode = FindTreeNode(App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593204))), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593208))), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(arr1, App.ManifestKeyHolder.GetInt(593212))))
                    End If
                End If
            Next

            ' ItemCount becomes LvlOfRounding and is compared as a Double with keyed constants.
            ' Two constants share the first branch. A level that matches no constant leaves
            ' IndentLevel and TabWidth as they were.
            LvlOfRounding = App.AppSettings.ItemCount
            If App.DoubleConverter.ToDouble(LvlOfRounding) = App.ManifestKeyHolder.GetConstant(593216) Or App.DoubleConverter.ToDouble(LvlOfRounding) = App.ManifestKeyHolder.GetConstant(593224) Then
                App.AppSettings.IndentLevel = App.ManifestKeyHolder.GetInt(593232)
                App.AppSettings.TabWidth = App.ManifestKeyHolder.GetInt(593236)
            ElseIf App.DoubleConverter.ToDouble(LvlOfRounding) = App.ManifestKeyHolder.GetConstant(593240) Then
                App.AppSettings.IndentLevel = App.ManifestKeyHolder.GetInt(593248)
                App.AppSettings.TabWidth = App.ManifestKeyHolder.GetInt(593252)
            ElseIf App.DoubleConverter.ToDouble(LvlOfRounding) = App.ManifestKeyHolder.GetConstant(593256) Then
                App.AppSettings.IndentLevel = App.ManifestKeyHolder.GetInt(593264)
                App.AppSettings.TabWidth = App.ManifestKeyHolder.GetInt(593268)
            ElseIf App.DoubleConverter.ToDouble(LvlOfRounding) = App.ManifestKeyHolder.GetConstant(593272) Then
                App.AppSettings.IndentLevel = App.ManifestKeyHolder.GetInt(593280)
                App.AppSettings.TabWidth = App.ManifestKeyHolder.GetInt(593284)
            ElseIf App.DoubleConverter.ToDouble(LvlOfRounding) = App.ManifestKeyHolder.GetConstant(593288) Then
                App.AppSettings.IndentLevel = App.ManifestKeyHolder.GetInt(593296)
                App.AppSettings.TabWidth = App.ManifestKeyHolder.GetInt(593300)
            ElseIf App.DoubleConverter.ToDouble(LvlOfRounding) = App.ManifestKeyHolder.GetConstant(593304) Then
                App.AppSettings.IndentLevel = App.ManifestKeyHolder.GetInt(593312)
                App.AppSettings.TabWidth = App.ManifestKeyHolder.GetInt(593316)
            End If

            ' Report rows are filled before the progress total is taken, so the total is
            ' dt_taxonomy's row count after filling plus a keyed amount.
            PopulateReportRows()
            App.SessionState.BeginProgress(App.ManifestKeyHolder.GetInt(593320), App.RowCounter.GetCount(App.RowCollectionProvider.GetRows(dt_taxonomy)) + App.ManifestKeyHolder.GetInt(593324))
            ' The export runs last and uses ModelDataSet, the tree grid and dt_taxonomy in their
            ' state after the steps above.
            App.ExportBuffers.ExportGrid(ModelDataSet, tgv_Taxonomy, dt_taxonomy)
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            ' Unlike the other handlers in this form, the save path shows the formatted exception
            ' to the user before recovering.
            Dim msgResult As DialogResult = App.MessageDisplayer.ShowMessage(App.ExceptionFormatter.FormatMessage(ex))
            App.ErrorHandler.Recover()
        End Try

    End Sub

    Private Sub CloseForm(ByVal ots As Object, ByVal pre As EventArgs) Handles btn_Close.Click
        App.FormCloser.CloseForm(Me)
    End Sub

    ''' <summary>
    ''' Checking enables txt_Srn1 with the enabled color. Unchecking clears its text and applies the
    ''' blank color, so a serial typed earlier is lost once the box is unchecked.
    ''' </summary>
    Private Sub SrnCheckChanged(sender As Object, e As EventArgs) Handles SrnCheckBox.CheckedChanged
        If App.CheckBoxStateReader.IsChecked(SrnCheckBox) Then
            App.EnabledStateSetter.SetEnabled(txt_Srn1, App.ManifestKeyHolder.GetInt(593328) <> 0)
            App.ControlBackColorSetter.SetBackColor(txt_Srn1, App.ColorProvider.GetEnabledColor())
        Else
            App.ControlTextWriter.SetText(txt_Srn1, "")
            App.EnabledStateSetter.SetEnabled(txt_Srn1, App.ManifestKeyHolder.GetInt(593332) <> 0)
            App.ControlBackColorSetter.SetBackColor(txt_Srn1, App.BlankColorProvider.GetColor())
        End If
    End Sub

    ''' <summary>
    ''' The checkbox switches GroupBox3 and GroupBox4 together, each branch taking its enabled flags
    ''' from keyed integers.
    ''' </summary>
    Private Sub YearOfOperationCheckChanged(sender As Object, e As EventArgs) Handles YearOfOperationCheckBox.CheckedChanged
        If App.CheckBoxStateReader.IsChecked(YearOfOperationCheckBox) Then
            App.EnabledStateSetter.SetEnabled(GroupBox3, App.ManifestKeyHolder.GetInt(593336) <> 0)
            App.EnabledStateSetter.SetEnabled(GroupBox4, App.ManifestKeyHolder.GetInt(593340) <> 0)
        Else
            App.EnabledStateSetter.SetEnabled(GroupBox3, App.ManifestKeyHolder.GetInt(593344) <> 0)
            App.EnabledStateSetter.SetEnabled(GroupBox4, App.ManifestKeyHolder.GetInt(593348) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' Paired with SetWebTextBoxDefault: entering clears the prompt text and sets the typing fore
    ''' color.
    ''' </summary>
    Private Sub ClearWebTextBox(sender As Object, e As EventArgs) Handles WebTextBox1.Enter
        App.ControlTextWriter.SetText(WebTextBox1, "")
        App.ForeColorSetter.SetForeColor(WebTextBox1, App.ForeColorProvider.GetForeColor())
    End Sub


    ''' <summary>
    ''' Walks the split path the same way FindTreeNode does, but expands each node before descending
    ''' into its children. The reached node counts only when its keyed cell contains nodeName after
    ''' both are normalized. A match may be added to _changedNodes and may become the grid's current
    ''' cell and be scrolled into view. It writes no cell values.
    ''' </summary>
    Private Sub SelectTaxonomyNode(ByVal nodePath As String, ByVal nodeName As String, Optional ByVal scrollToNode As Boolean = False, Optional ByVal trackNode As Boolean = True)
        Dim separators(App.ManifestKeyHolder.GetInt(593352) - 1) As Char
        separators(App.ManifestKeyHolder.GetInt(593356)) = ChrW(App.ManifestKeyHolder.GetInt(593360))
        Dim pathParts As Array = App.StringSplitter2.Split(nodePath, separators)
        Dim node As AdvancedDataGridView.TreeGridNode = Nothing

        ' Bounds and step come from keyed integers, as in FindTreeNode; empty parts are skipped in
        ' the same way.
        For index As Integer = App.ArrayLengthReader.GetLength(pathParts) - App.ManifestKeyHolder.GetInt(593364) To App.ManifestKeyHolder.GetInt(593376) Step App.ManifestKeyHolder.GetInt(593372)
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.ArrayAccess.GetItem(pathParts, index)))), "", App.ManifestKeyHolder.GetInt(593368) <> 0) <> 0 Then
                If Not (node Is Nothing) Then
                    ' Expanding before indexing Nodes makes the descendant rows visible in the
                    ' grid, which SetCurrentCell below relies on.
                    Dim expanded As Boolean = node.Expand()
                    node = node.Nodes(CInt(Fix(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.ArrayAccess.GetItem(pathParts, index)))))))
                Else
                    node = tgv_Taxonomy.Nodes(CInt(Fix(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.ArrayAccess.GetItem(pathParts, index)))))))
                End If
            End If
        Next

        Dim nodeCells As Object = App.NodeAccessor.GetCells(node)
        Dim args(App.ManifestKeyHolder.GetInt(593380) - 1) As Object
        args(App.ManifestKeyHolder.GetInt(593384)) = App.ManifestKeyHolder.GetInt(593388)
        ' Contains rather than equality means a partial name match also selects the node; for
        ' example, nodeName "Cash" matches a cell reading "Cash and equivalents".
        If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(nodeCells, args, Nothing))), App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(nodeName)))) Then
            If trackNode Then
                ' Each call with trackNode set adds the node once more, with no check for an
                ' existing entry.
                Dim nodeIndex As Integer = App.ListIndexer.Add(_changedNodes, node)
            End If
            If scrollToNode Then
                App.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(593392)))
                ' The first displayed column is set to the cell's column index minus a keyed
                ' offset, so a few columns to its left stay in view.
                App.GridScrollPositioner.SetFirstDisplayedColumn(tgv_Taxonomy, App.CellIndexReader.GetColumnIndex(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(593396))) - App.ManifestKeyHolder.GetInt(593400))
            End If
        End If

    End Sub

    ''' <summary>
    ''' A letter or digit key pressed without Ctrl or Alt on a non-empty tree opens the node search
    ''' dialog, seeded with that character; other keys keep their tree use. When the dialog leaves
    ''' IsAutoSave set, the stored template name is selected and scrolled into view.
    ''' </summary>
    Private Sub OnTaxonomyKeyDown(sender As Object, e As KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        ' Only letters A–Z and digits 0–9 qualify; the node count must be above a keyed threshold.
        If tgv_Taxonomy.Nodes.Count > App.ManifestKeyHolder.GetInt(593404) AndAlso Not e.Control AndAlso Not e.Alt AndAlso ((e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z) OrElse (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9)) Then

            Dim pf As New Frm_NewSelectNodeNew
            ' KeyValue is the key code, so pressing A gives 65 and the seed text "A" even without
            ' Shift; the dialog also gets ModelDataSet and dt_taxonomy.
            pf.SendOption(ModelDataSet, App.CharToString.FromChar(App.CharConverter.ToChar(CInt(App.KeyCodeReader.GetKeyValue(e)))), dt_taxonomy)
            App.ControlLocationSetter.SetLocation(pf, New Point(App.PointX.GetPoint(App.ControlLocationReader.GetLocation(GroupBox1))))

            ' The dialog is modal; focus goes back to the tree whatever the dialog result is.
            Dim dig As DialogResult = App.DialogRunner.ShowDialog(pf)
            Dim thj As Boolean = App.ControlFocuser.Focus(tgv_Taxonomy)
            If App.AppSettings.IsAutoSave Then

                ' IsAutoSave is reset at once, so one dialog round selects at most one node.
                App.AppSettings.IsAutoSave = App.ManifestKeyHolder.GetInt(593408) <> 0

                ' A TemplateName not found in _levelLookup gives a Nothing path; any failure in
                ' the selection is caught below.
                Dim srdf As String = App.StringConverter.ToText(App.HashLookup.GetValue(_levelLookup, App.AppSettings.TemplateName))

                Try
                    SelectTaxonomyNode(srdf, App.AppSettings.TemplateName, App.ManifestKeyHolder.GetInt(593412) <> 0, App.ManifestKeyHolder.GetInt(593416) <> 0)
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try

                ' TemplateName and OutputFile are cleared even when the selection failed, so a
                ' later key press does not reuse them.
                App.AppSettings.TemplateName = ""
                App.AppSettings.OutputFile = ""

            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving always writes the manifest prompt text back with the blank color, replacing whatever
    ''' was typed.
    ''' </summary>
    Private Sub SetWebTextBoxDefault(sender As Object, e As EventArgs) Handles WebTextBox1.Leave
        App.ControlTextWriter.SetText(WebTextBox1, App.ManifestDataHolder.GetString2(217678))
        App.ForeColorSetter.SetForeColor(WebTextBox1, App.BlankColorProvider.GetColor())
    End Sub

    ''' <summary>
    ''' Completion of bkw_FillTree triggers no further work in this handler.
    ''' </summary>
    Private Sub OnWorkerCompleted(sdr As Object, e As RunWorkerCompletedEventArgs) Handles bkw_FillTree.RunWorkerCompleted
    End Sub

End Class
