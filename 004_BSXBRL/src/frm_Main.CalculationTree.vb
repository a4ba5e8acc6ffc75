' Adds a tree-grid field to this form; WithEvents lets Handles clauses bind its events.
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form


    Public WithEvents trv_Calculation As AdvancedDataGridView.TreeGridView
End Class
