''' <summary>Sheet steps that the refresh and reload paths call and no piece declares.</summary>
Partial Public Class Frm_FillTypedTable
    ''' <summary>Shows the values of the formulas just written.</summary>
    Private Sub RecalculateSheet()
        ExcelObj.Refresh()
    End Sub

    ''' <summary>Writes the sheet's formulas again after the data is reloaded.</summary>
    Private Sub UpdateSheetRules()
        WriteSectionFormulas()
    End Sub
End Class
