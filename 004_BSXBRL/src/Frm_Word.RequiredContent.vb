' Checks whether the export data set holds rows for a given index, and reports any failure through
' the session error display instead of throwing.
Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    Private Function HasRequiredContent(ByVal index As Integer) As Boolean
        Try
            ' The filter is built from looked-up texts around the index as text, and only the
            ' number of matching rows is compared with a looked-up threshold.
            If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(28053), index.ToString(), AppHelpers.ManifestDataHolder.GetString2(368432))).Length > AppHelpers.EnumLookup.GetInt(370996) Then
                ' Each return value is a looked-up integer, where nonzero means True.
                Return AppHelpers.EnumLookup.GetInt(371000) <> 0
            End If
            Return AppHelpers.EnumLookup.GetInt(371004) <> 0
        Catch ex As Exception
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(469785), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
            Return AppHelpers.EnumLookup.GetInt(371008) <> 0
        End Try
    End Function

End Class
