' Adds working columns to a shared table, chooses whether the earlier-year grid column shows, and
' rebuilds the Excel-backed grid on demand. SyncData shows a progress status, opens the grid,
' loads data and processes nodes in that order, then restores the status and clears SaveFlag.
Imports Microsoft.Office.Interop

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    Private WithEvents ExcelApplication As Excel.Application
    Private _FreezeColumn As Integer
    ''' <summary>
    ''' Prefix of the status text; empty until set.
    ''' </summary>
    Private _taxonomyfilename As String = ""

    Private Function ValidateColumns() As Boolean
        ' Adding a column name the table already holds throws, so these five adds succeed only
        ' once per table.
        Dim scaleacctCol As DataColumn = ReportStateOne.Connection.Columns.Add(ENItem.c_Scale, Type.GetType("System.String"))
        Dim explicitCol As DataColumn = ReportStateOne.Connection.Columns.Add(ENItem.c_LnkExplicitMember, Type.GetType("System.String"))
        Dim attributeCol As DataColumn = ReportStateOne.Connection.Columns.Add(ENItem.c_attrValueAuto, Type.GetType("System.String"))
        ' This column holds integers, unlike the four string columns.
        Dim TextNodeCol As DataColumn = ReportStateOne.Connection.Columns.Add(ENItem.c_NodeValue, Type.GetType("System.Int32"))
        Dim macolumn As DataColumn = ReportStateOne.Connection.Columns.Add(ENItem.c_SubstituionGroup, Type.GetType("System.String"))
    End Function

    Sub SetYearCol()
        ' Yearly layouts read VisiblePrevYear, others VisiblePreviousMidPrevYear; only the value
        ' "1" shows clm_PPrvYear.
        If ColumnCount = FinancialYear.YEARLY Then
            SetVisible(clm_PPrvYear, VisiblePrevYear = "1")
        Else
            SetVisible(clm_PPrvYear, VisiblePreviousMidPrevYear = "1")
        End If
    End Sub

    Public Sub SyncData()
        If SaveFlag Then
            ' Any exception from these steps is shown, and the status still resets and SaveFlag
            ' is still cleared below; a failed rebuild is not retried on the next call.
            Try
                ' With 12 taxonomy rows, the status reads the file name followed by " 1 of 12".
                DisplayStatus(Status10, _taxonomyfilename & " 1 of " & DTHelper.CountRowsInTable(dt_taxonomy))
                OpenExcel_Grid(_FreezeColumn + 1)
                GetData()
                ProcessNode(Nothing)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
        ' Runs even when SaveFlag was false.
        DisplayStatus(Status10, _taxonomyfilename)
        SaveFlag = False

    End Sub
End Class
