' Partial form code that adds five typed columns to the report's public table, sets whether the
' prior-year grid column is read-only, and reloads taxonomy data behind a progress display.
' SyncData starts progress sized to the taxonomy rows, then calls GetData and
' LoadTaxonomyNode(Nothing) in that order, and ends progress and resets ShowHeaders after every
' call.
Imports mshtml
Imports WebControl
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.Threading
Imports System.ComponentModel
Imports AdvancedDataGridView
Partial Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so Handles clauses in this class can bind to the Excel application's
    ''' events.
    ''' </summary>
    Private WithEvents xlA As Excel.Application

    ''' <summary>
    ''' Each call hands the same column collection of ReportPublicTable to ColumnFactory.AddColumn,
    ''' with a name and a type resolved from manifest strings; the fourth column uses a different
    ''' type lookup from the other four.
    ''' </summary>
    Private Function CheckColumns() As Boolean
        Dim firstColumn As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12515), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Dim secondColumn As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12557), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Dim thirdColumn As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12574), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
        Dim fourthColumn As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12589), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12600)))
        Dim fifthColumn As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(App.ReportStateOne.ReportPublicTable), App.ManifestDataHolder.GetString2(12625), App.TypeResolver2.GetTypeByName(App.ManifestDataHolder.GetString2(12530)))
    End Function

    Public Sub SetYearCol()
        ' The read-only flag comes from one of two manifest integers, chosen by whether
        ' ColumnCount matches; any nonzero value makes the column read-only.
        If App.AppSettings.ColumnCount = App.ManifestKeyHolder.GetInt(558312) Then
            App.ColumnReadOnlySetter.SetReadOnly(clm_PPrvYear, App.ManifestKeyHolder.GetInt(558316) <> 0)
        Else
            App.ColumnReadOnlySetter.SetReadOnly(clm_PPrvYear, App.ManifestKeyHolder.GetInt(558320) <> 0)
        End If
    End Sub

    Public Sub SyncData()
        If App.AppSettings.ShowHeaders Then
            Try
                ' With 40 taxonomy rows and a manifest offset of 1, the progress maximum is 41.
                App.SessionState.SetProgress(App.ManifestKeyHolder.GetInt(558324), App.RowCounter.GetCount(App.RowCollectionProvider.GetRows(dt_taxonomy)) + App.ManifestKeyHolder.GetInt(558328))
                App.SessionState.ToStr(App.ManifestDataHolder.GetString2(321362), App.ManifestKeyHolder.GetInt(558332), App.ManifestKeyHolder.GetInt(558336))
                GetData()
                LoadTaxonomyNode(Nothing)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
        ' Runs even when ShowHeaders was false and no progress was started.
        App.SessionState.EndProgress()
        App.AppSettings.ShowHeaders = App.ManifestKeyHolder.GetInt(558340) <> 0
    End Sub
End Class
