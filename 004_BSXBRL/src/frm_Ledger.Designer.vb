<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Ledger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txt_ledger = New System.Windows.Forms.TextBox()
        Me.lst_ledger = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout
        '
        'txt_ledger
        '
        Me.txt_ledger.Dock = System.Windows.Forms.DockStyle.Top
        Me.txt_ledger.Location = New System.Drawing.Point(0, 0)
        Me.txt_ledger.Name = "txt_ledger"
        Me.txt_ledger.Size = New System.Drawing.Size(301, 20)
        Me.txt_ledger.TabIndex = 0
        '
        'lst_ledger
        '
        Me.lst_ledger.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lst_ledger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_ledger.FullRowSelect = true
        Me.lst_ledger.Location = New System.Drawing.Point(0, 20)
        Me.lst_ledger.Name = "lst_ledger"
        Me.lst_ledger.Size = New System.Drawing.Size(301, 309)
        Me.lst_ledger.TabIndex = 1
        Me.lst_ledger.UseCompatibleStateImageBehavior = false
        Me.lst_ledger.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 299
        '
        'Frm_Ledger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(301, 329)
        Me.Controls.Add(Me.txt_ledger)
        Me.Controls.Add(Me.lst_ledger)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.Name = "Frm_Ledger"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = true
        Me.ResumeLayout()

End Sub

    Friend WithEvents txt_ledger As System.Windows.Forms.TextBox
    Friend WithEvents lst_ledger As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
