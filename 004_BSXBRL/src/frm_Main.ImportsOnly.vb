Imports System.ComponentModel
Imports AdvancedDataGridView

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

End Class
