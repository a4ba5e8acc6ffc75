Imports System.Windows.Forms
Imports System.Xml.XPath
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Ionic.Zip
Imports System.Data.OleDb
Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills value and flag for one asset item from the form's _assetData tables, choosing the
    ''' table and the row filter by sourceType. Inside the Try blocks both ByRef outputs are always
    ''' written. A matched kind with a usable row gives that row's column text and a flag chosen by
    ''' the kind. An unmatched kind, an empty selection or a caught exception gives two empty
    ''' strings. So an empty value can mean a missing row, an empty column or a swallowed failure.
    ''' </summary>
    Private Sub LookupAssetValue(ByVal itemName As String, ByVal sourceType As String, ByVal description As String, ByRef value As String, ByRef flag As String)
        ' The item name chooses between two parallel sets of kinds. The first block serves one
        ' specific item name and mostly uses fixed filters. The else block serves every other name
        ' and puts itemName into each filter. Here and throughout, CompareString counts as a match
        ' when it returns 0. This test sits outside both Try blocks, so an exception from it
        ' reaches the caller instead of producing empty outputs.
        If AppHelpers.StringComparer.CompareString(itemName, AppHelpers.ManifestDataHolder.GetString2(46429), AppHelpers.EnumLookup.GetInt(53536) <> 0) = 0 Then
            Try
                ' sourceType is copied once and then tested against each kind in turn. Every
                ' matching branch ends in Return, so at most one branch runs per call.
                Dim kind As String = sourceType
                ' Each branch follows the same pattern. It selects rows from one table of
                ' _assetData, found by an EnumLookup index, then reads one column from the row at
                ' the loop's starting index and sets the flag.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46634), AppHelpers.EnumLookup.GetInt(53540) <> 0) = 0 Then
                    ' The filter is built from a fixed leading part, itemName and a fixed trailing
                    ' part. A later kind in this block builds the same filter text but sets the
                    ' other flag.
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53544)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    ' The starting index is looked up like the table index, and the row read is
                    ' the one at that position in the selection.
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53548)
                    ' The loop body returns on its first pass, so the loop works as an If. When
                    ' the starting index falls inside the array, exactly one row is read.
                    ' Otherwise control drops to the empty outputs below.
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        ' Every branch in this method reads the column named by GetString2(25774).
                        ' Kinds therefore differ only in table index, filter and flag.
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        ' Branches set one of two fixed flag strings, GetString2(45917) or
                        ' GetString2(46394), or leave the flag empty. This kind sets the first.
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        ' Returning here ends the lookup at the first row read, so later rows in
                        ' the selection are never considered.
                        Return
                    End While
                    ' Reached when the selection is empty or the starting index is past its end.
                    ' Both outputs are cleared so that values the caller passed in are
                    ' overwritten.
                    value = ""
                    flag = ""
                    Return
                End If
                ' This kind and the next use different leading filter parts, GetString2(46690) and
                ' GetString2(46777), with the same trailing part GetString2(46729). Both leave the
                ' flag empty.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46671), AppHelpers.EnumLookup.GetInt(53552) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53556)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46690), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53560)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46756), AppHelpers.EnumLookup.GetInt(53564) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53568)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46777), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53572)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Builds the same filter text as the first kind, read from the table at its own
                ' index, but sets flag GetString2(46394). Kinds in this method appear in such
                ' pairs that share a filter and differ in flag.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46818), AppHelpers.EnumLookup.GetInt(53576) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53580)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53584)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' From here on, the filters in this block are fixed strings without itemName. This
                ' block only runs when itemName equals one fixed name, so the selection does not
                ' need it.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46857), AppHelpers.EnumLookup.GetInt(53588) <> 0) = 0 Then
                    ' Fixed filter GetString2(46888) is reused by a later kind that sets flag
                    ' GetString2(46394) instead of GetString2(45917).
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53592)), AppHelpers.ManifestDataHolder.GetString2(46888))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53596)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' This kind and the next two each use their own fixed filter (GetString2(47012),
                ' GetString2(47124), GetString2(47270)) and leave the flag empty.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46977), AppHelpers.EnumLookup.GetInt(53600) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53604)), AppHelpers.ManifestDataHolder.GetString2(47012))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53608)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47103), AppHelpers.EnumLookup.GetInt(53612) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53616)), AppHelpers.ManifestDataHolder.GetString2(47124))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53620)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47251), AppHelpers.EnumLookup.GetInt(53624) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53628)), AppHelpers.ManifestDataHolder.GetString2(47270))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53632)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Shares fixed filter GetString2(47396) with the kind matched against
                ' GetString2(47625). This one sets GetString2(45917) and that one sets
                ' GetString2(46394).
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47385), AppHelpers.EnumLookup.GetInt(53636) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53640)), AppHelpers.ManifestDataHolder.GetString2(47396))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53644)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' This kind and the next use their own fixed filters, GetString2(47468) and
                ' GetString2(47542), and leave the flag empty.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47457), AppHelpers.EnumLookup.GetInt(53648) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53652)), AppHelpers.ManifestDataHolder.GetString2(47468))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53656)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47531), AppHelpers.EnumLookup.GetInt(53660) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53664)), AppHelpers.ManifestDataHolder.GetString2(47542))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53668)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Reuses the filter of the kind matched against GetString2(47385) but sets the
                ' other flag, GetString2(46394).
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47625), AppHelpers.EnumLookup.GetInt(53672) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53676)), AppHelpers.ManifestDataHolder.GetString2(47396))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53680)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Pairs with the kind matched against GetString2(46857): same fixed filter, but
                ' flag GetString2(46394) instead of GetString2(45917).
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47652), AppHelpers.EnumLookup.GetInt(53684) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53688)), AppHelpers.ManifestDataHolder.GetString2(46888))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53692)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' This kind and the next also compare the description against GetString2(47763),
                ' after passing it through StringConverter2.AsString and TextNormalizer.Normalize.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47685), AppHelpers.EnumLookup.GetInt(53696) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53700)), AppHelpers.ManifestDataHolder.GetString2(47728))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53704)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        ' Whether or not the normalized description matches, the same row's column
                        ' and the same flag GetString2(46394) are returned. For this kind, only
                        ' the selection decides the result.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(description)), AppHelpers.ManifestDataHolder.GetString2(47763), AppHelpers.EnumLookup.GetInt(53708) <> 0) = 0 Then
                            value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                            flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                            Return
                        End If
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    ' As elsewhere, an empty selection clears both outputs, whatever the
                    ' description holds.
                    value = ""
                    flag = ""
                    Return
                End If
                ' Shares fixed filter GetString2(47728) with the previous kind but sets
                ' GetString2(45917). In this pair, the kind with flag GetString2(46394) is tested
                ' first.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47778), AppHelpers.EnumLookup.GetInt(53712) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53716)), AppHelpers.ManifestDataHolder.GetString2(47728))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53720)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        ' As in the previous kind, both outcomes of the description test return
                        ' the same row and the same flag.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(description)), AppHelpers.ManifestDataHolder.GetString2(47763), AppHelpers.EnumLookup.GetInt(53724) <> 0) = 0 Then
                            value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                            flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                            Return
                        End If
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' No kind matched sourceType, so both outputs are cleared.
                value = ""
                flag = ""
            Catch ex As Exception
                ' Any exception from selection, filter building or conversion is swallowed here.
                ' The caller sees the same empty pair as for a missing row.
                value = ""
                flag = ""
            End Try
        Else
            ' For every other item name, the same kind strings are tested in the same order. Here
            ' every filter includes itemName, and several kinds retry with a second filter when
            ' the first selection finds nothing.
            Try
                Dim kind As String = sourceType
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46634), AppHelpers.EnumLookup.GetInt(53728) <> 0) = 0 Then
                    ' Uses the same leading part as the first block, but the trailing part is
                    ' GetString2(47821) instead of GetString2(12688). The two blocks therefore
                    ' build different filter texts for the same kind.
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53732)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), itemName, AppHelpers.ManifestDataHolder.GetString2(47821)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53736)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46671), AppHelpers.EnumLookup.GetInt(53740) <> 0) = 0 Then
                    ' This kind and the next use trailing part GetString2(47834), where the first
                    ' block used GetString2(46729) for the same kinds. Both leave the flag empty.
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53744)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46690), itemName, AppHelpers.ManifestDataHolder.GetString2(47834)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53748)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46756), AppHelpers.EnumLookup.GetInt(53752) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53756)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46777), itemName, AppHelpers.ManifestDataHolder.GetString2(47834)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53760)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Pairs with the first kind of this block. The filter parts are identical, and the
                ' flag is GetString2(46394).
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46818), AppHelpers.EnumLookup.GetInt(53764) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53768)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), itemName, AppHelpers.ManifestDataHolder.GetString2(47821)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53772)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' This kind tries two filters in sequence. The leading part is GetString2(47871)
                ' first and GetString2(47934) second, with itemName and GetString2(12688) around
                ' it.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46857), AppHelpers.EnumLookup.GetInt(53776) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53780)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(47871), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53784)
                    Dim row As DataRow
                    While index < rows.Length
                        row = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    ' The fallback selection runs only when the first loop did not return. It
                    ' reads the same column and sets the same flag GetString2(45917), so the
                    ' caller cannot tell which filter matched.
                    Dim otherRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53788)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(47934), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    Dim otherIndex As Integer = AppHelpers.EnumLookup.GetInt(53792)
                    While otherIndex < otherRows.Length
                        Dim otherRow As DataRow = otherRows(otherIndex)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(otherRow, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    ' Reached only after both selections came up empty.
                    value = ""
                    flag = ""
                    Return
                End If
                ' Same two-filter fallback, with leading parts GetString2(47997) then
                ' GetString2(48038) and trailing part GetString2(46729). The flag stays empty.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(46977), AppHelpers.EnumLookup.GetInt(53796) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53800)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(47997), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53804)
                    Dim row As DataRow
                    While index < rows.Length
                        row = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    Dim otherRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53808)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48038), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim otherIndex As Integer = AppHelpers.EnumLookup.GetInt(53812)
                    While otherIndex < otherRows.Length
                        Dim otherRow As DataRow = otherRows(otherIndex)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(otherRow, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Two-filter fallback with leading parts GetString2(48079) then GetString2(48156).
                ' The flag stays empty.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47103), AppHelpers.EnumLookup.GetInt(53816) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53820)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48079), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53824)
                    Dim row As DataRow
                    While index < rows.Length
                        row = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    Dim otherRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53828)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48156), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim otherIndex As Integer = AppHelpers.EnumLookup.GetInt(53832)
                    While otherIndex < otherRows.Length
                        Dim otherRow As DataRow = otherRows(otherIndex)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(otherRow, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Two-filter fallback with leading parts GetString2(48233) then GetString2(48298).
                ' The flag stays empty.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47251), AppHelpers.EnumLookup.GetInt(53836) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53840)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48233), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53844)
                    Dim row As DataRow
                    While index < rows.Length
                        row = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    Dim otherRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53848)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48298), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim otherIndex As Integer = AppHelpers.EnumLookup.GetInt(53852)
                    While otherIndex < otherRows.Length
                        Dim otherRow As DataRow = otherRows(otherIndex)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(otherRow, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Single selection only. Leading part GetString2(48363) with trailing part
                ' GetString2(12688) is shared with the kind matched against GetString2(47625),
                ' which sets the other flag.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47385), AppHelpers.EnumLookup.GetInt(53856) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53860)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48363), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53864)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' This kind and the next make single selections with leading parts
                ' GetString2(48422) and GetString2(48459) and trailing part GetString2(46729).
                ' Both leave the flag empty.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47457), AppHelpers.EnumLookup.GetInt(53868) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53872)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48422), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53876)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47531), AppHelpers.EnumLookup.GetInt(53880) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53884)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48459), itemName, AppHelpers.ManifestDataHolder.GetString2(46729)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53888)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = ""
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Pairs with the kind matched against GetString2(47385): same filter parts, but
                ' flag GetString2(46394) instead of GetString2(45917).
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47625), AppHelpers.EnumLookup.GetInt(53892) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53896)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48363), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53900)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Pairs with the kind matched against GetString2(46857). It repeats that kind's
                ' two-filter fallback, with GetString2(47871) then GetString2(47934), and sets
                ' flag GetString2(46394) on either path.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47652), AppHelpers.EnumLookup.GetInt(53904) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53908)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(47871), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53912)
                    Dim row As DataRow
                    While index < rows.Length
                        row = rows(index)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    Dim otherRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53916)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(47934), itemName, AppHelpers.ManifestDataHolder.GetString2(12688)))
                    Dim otherIndex As Integer = AppHelpers.EnumLookup.GetInt(53920)
                    While otherIndex < otherRows.Length
                        Dim otherRow As DataRow = otherRows(otherIndex)
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(otherRow, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' As in the first block, this kind and the next also test the normalized
                ' description. Here the filter uses itemName with trailing part GetString2(48516).
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47685), AppHelpers.EnumLookup.GetInt(53924) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53928)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), itemName, AppHelpers.ManifestDataHolder.GetString2(48516)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53932)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        ' Both outcomes of this description test return the same row's column with
                        ' flag GetString2(46394).
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(description)), AppHelpers.ManifestDataHolder.GetString2(47763), AppHelpers.EnumLookup.GetInt(53936) <> 0) = 0 Then
                            value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                            flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                            Return
                        End If
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(46394)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' Builds the same filter as the previous kind but sets GetString2(45917),
                ' mirroring the first block's pair.
                If AppHelpers.StringComparer.CompareString(kind, AppHelpers.ManifestDataHolder.GetString2(47778), AppHelpers.EnumLookup.GetInt(53940) <> 0) = 0 Then
                    Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53944)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), itemName, AppHelpers.ManifestDataHolder.GetString2(48516)))
                    Dim index As Integer = AppHelpers.EnumLookup.GetInt(53948)
                    While index < rows.Length
                        Dim row As DataRow = rows(index)
                        ' Both outcomes of this description test return the same row's column with
                        ' flag GetString2(45917).
                        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(description)), AppHelpers.ManifestDataHolder.GetString2(47763), AppHelpers.EnumLookup.GetInt(53952) <> 0) = 0 Then
                            value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                            flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                            Return
                        End If
                        value = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774)))
                        flag = AppHelpers.ManifestDataHolder.GetString2(45917)
                        Return
                    End While
                    value = ""
                    flag = ""
                    Return
                End If
                ' No kind matched sourceType in this block either, so both outputs are cleared.
                value = ""
                flag = ""
            Catch ex As Exception
                ' Caught exceptions give the same empty pair as a missing row.
                value = ""
                flag = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads two scalar values for scheduleName and returns them as a two-item ArrayList, with the
    ''' first query's value first. The query pair is chosen from AppSettings.Original. If anything
    ''' inside the Try throws, Nothing is returned, so callers must check for Nothing before
    ''' indexing.
    ''' </summary>
    Private Function GetAssetList(ByVal scheduleName As String) As Collections.ArrayList
        ' The connection is set up before the Try, so a failure here reaches the caller instead of
        ' turning into a Nothing result. The second argument combines
        ' AppSettings.ConnectionString, AppSettings.CompanyId and a fixed part.
        _summaryServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(53956))

        ' Stays Nothing unless the list is fully built. A caught exception shows up to callers
        ' this way.
        Dim result As Collections.ArrayList = Nothing
        Dim firstQuery As String = ""
        Dim secondQuery As String = ""
        ' Both values default to empty text, so the list still has two entries when the first
        ' query yields Nothing.
        Dim firstValue As String = ""
        Dim secondValue As String = ""

        Try
            ' There are two query sets. The first is used when AppSettings.Original equals a fixed
            ' string, and that test wins even when the setting would also pass the numeric test
            ' below. The second is used when its numeric form is at least GetConstant(53964). In
            ' any other case both queries stay empty strings and are still executed.
            If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(42025), AppHelpers.EnumLookup.GetInt(53960) <> 0) = 0 Then
                ' Each query puts scheduleName between a fixed leading part and the trailing part
                ' GetString2(12688). Both queries of a pair share that trailing part.
                firstQuery = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48525), scheduleName, AppHelpers.ManifestDataHolder.GetString2(12688))
                secondQuery = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48620), scheduleName, AppHelpers.ManifestDataHolder.GetString2(12688))
            ElseIf AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original) >= AppHelpers.EnumLookup.GetConstant(53964) Then
                firstQuery = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48721), scheduleName, AppHelpers.ManifestDataHolder.GetString2(12688))
                secondQuery = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(48851), scheduleName, AppHelpers.ManifestDataHolder.GetString2(12688))
            End If

            ' Both queries run on every call, on the shared connection, with the status held in
            ' AppSettings.
            Dim firstResult As Object = _summaryServer.executeScalarNew(AppHelpers.AppSettings.Connection, firstQuery, AppHelpers.AppSettings.ConnectionStatus, Nothing)
            Dim secondResult As Object = _summaryServer.executeScalarNew(AppHelpers.AppSettings.Connection, secondQuery, AppHelpers.AppSettings.ConnectionStatus, Nothing)

            ' Only the first result is tested. When it is Nothing, both values stay empty even if
            ' the second query returned something.
            If (firstResult IsNot Nothing) Then
                firstValue = AppHelpers.StringConverter.ToText(firstResult)
                secondValue = AppHelpers.StringConverter.ToText(secondResult)
            End If

            ' Values are added in a fixed order, first then second, so callers can read them by
            ' position.
            Dim list As Collections.ArrayList = AppHelpers.ListFactory.CreateStyle()
            Dim firstIndex As Integer = AppHelpers.ListIndexer.Add(list, firstValue)
            Dim secondIndex As Integer = AppHelpers.ListIndexer.Add(list, secondValue)
            result = list
        Catch ex As Exception
        End Try
        ' Nothing here means a caught exception. A list of two empty strings means the first query
        ' returned Nothing.
        Return result
    End Function

    ''' <summary>
    ''' Runs one non-query command for the current FieldLabel on the server passed in, not on the
    ''' form's _summaryServer. The sheet type in the command comes from the WebCombo1 selection.
    ''' AppSettings.ConnectionStatus is shown in a message box when the combined outcome check
    ''' fails.
    ''' </summary>
    Private Function SaveAssetChanges(ByVal server As RemoteClass.RemoteServer) As Object
        Dim result As Object = Nothing
        ' This starting value is always replaced by one of the two branches below.
        Dim sheetType As Integer = AppHelpers.EnumLookup.GetInt(53972)
        ' When WebCombo1's selected index equals the looked-up value, AppSettings.Current supplies
        ' the sheet type. Any other index uses AppSettings.Original. Both settings go through
        ' CodeConverter.ToInt.
        If AppHelpers.ComboSelectedIndexReader.GetIndex(WebCombo1) = AppHelpers.EnumLookup.GetInt(53976) Then
            sheetType = AppHelpers.CodeConverter.ToInt(AppHelpers.AppSettings.Current)
        Else
            sheetType = AppHelpers.CodeConverter.ToInt(AppHelpers.AppSettings.Original)
        End If

        ' Exceptions from building or running the command are caught without a message, so only
        ' the outcome check below can report a problem to the user.
        Try
            ' The command text is built from a fixed part, FieldLabel, another fixed part and the
            ' boxed sheet type, in that order.
            Dim query As String = AppHelpers.FilterBuilder2.Build(AppHelpers.ManifestDataHolder.GetString2(48987), FieldLabel, AppHelpers.ManifestDataHolder.GetString2(49012), AppHelpers.IndexBoxer.Box(sheetType))
            ' Two checks feed BoolConverter.Combine. The first is whether ExecuteNonQueryNew's
            ' return value equals a looked-up value. The second is whether comparing
            ' ConnectionStatus with an empty string gives another looked-up value. The message
            ' appears only when the combined value converts to False.
            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.AreEqual(server.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, query, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53980), AppHelpers.EnumLookup.GetInt(53984) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53988) <> 0) = AppHelpers.EnumLookup.GetInt(53992))) Then
                ' ConnectionStatus is read after ExecuteNonQueryNew has run with it, so the text
                ' shown is whatever that call left in the setting.
                Dim answer As System.Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
End Class
