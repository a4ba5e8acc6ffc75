' Turns a ReoGrid cell into text. The cell's data is read and indexed twice through late-bound
' gets. A member of the result, named by a manifest string, is invoked and its result converted to
' text. Part of that text is cut out when a looked-up marker is found.
Imports unvell.ReoGrid
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class ReoGridForm
    Inherits DockContent

    Private Function ExtractCellValue(ByVal e As unvell.ReoGrid.Cell) As String
        Dim objExIF As Object = AppHelpers.CellDataAccessor.ReadCellData(e)
        Dim outerArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(404564) - 1) {}
        outerArgs(AppHelpers.EnumLookup.GetInt(404568)) = AppHelpers.EnumLookup.GetInt(404572)
        ' The sizes and contents of both argument arrays come from EnumLookup, so the indices used
        ' are chosen there and not in this method.
        Dim Vals As Object = AppHelpers.LateIndexReader.InvokeGet(objExIF, outerArgs, Nothing)
        Dim innerArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(404576) - 1) {}
        innerArgs(AppHelpers.EnumLookup.GetInt(404580)) = AppHelpers.EnumLookup.GetInt(404584)
        Dim exP As String
        Dim exData As String = AppHelpers.StringConverter.ToText(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.LateIndexReader.InvokeGet(Vals, innerArgs, Nothing), Nothing, AppHelpers.ManifestDataHolder.GetString2(21113), New Object(AppHelpers.EnumLookup.GetInt(404588) - 1) {}, Nothing, Nothing, Nothing))
        If AppHelpers.StringMatcher.Contains(AppHelpers.TextConverter.Normalize(exData), AppHelpers.ManifestDataHolder.GetString2(491660)) Then
            ' The start comes from EnumLookup, and the bound is where CharIndexFinder finds the
            ' marker plus an EnumLookup offset.
            exP = AppHelpers.SubstringExtractor.Extract(exData, AppHelpers.EnumLookup.GetInt(404592), AppHelpers.CharIndexFinder.Find(exData, AppHelpers.ManifestDataHolder.GetString2(491660)) + AppHelpers.EnumLookup.GetInt(404596))
        Else
            ' Without the marker, a fixed manifest string is returned in place of any part of the
            ' cell text.
            exP = AppHelpers.ManifestDataHolder.GetString2(12799)
        End If
        Return exP

    End Function
End Class
