''' <summary>
''' The TagMap nodes sheet, held by FormRegistry.TagMapNodesForm: Frm_ErrorDescription exports and updates its
''' spreadsheet AxSpreadsheet2.
''' </summary>
Public Class Frm_TagMapNodes
    Inherits System.Windows.Forms.Form

    Friend WithEvents AxSpreadsheet2 As New AxOWC11.AxSpreadsheet With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.Controls.Add(AxSpreadsheet2)
    End Sub
End Class
