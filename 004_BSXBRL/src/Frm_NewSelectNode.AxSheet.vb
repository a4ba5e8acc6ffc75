''' <summary>
''' Frm_NewSelectNode: the sheet and tree frm_TagNotes hands the search dialog (Ctrl+Alt+key on the sheet).
''' </summary>
Partial Public Class Frm_NewSelectNode
    Dim AxSheet As AxOWC11.AxSpreadsheet

    Public Sub SetAxSpreadSheet(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal trv As AdvancedDataGridView.TreeGridView)
        AxSheet = sheet
        Me.trv = trv
    End Sub
End Class
