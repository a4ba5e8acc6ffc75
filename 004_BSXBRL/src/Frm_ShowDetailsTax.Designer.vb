<Global.Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()> _
Partial Class Frm_ShowDetailsTax
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_SaveFootnote = New System.Windows.Forms.Button()
        Me.dgv_Detail = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrFootNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrevFootNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgv_Detail,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox1.SuspendLayout
        Me.SuspendLayout
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(296, 370)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(94, 31)
        Me.btn_Save.TabIndex = 19
        Me.btn_Save.Text = "บันทึก"
        Me.btn_Save.UseVisualStyleBackColor = true
        Me.btn_Save.Visible = false
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(865, 370)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(94, 31)
        Me.btn_Close.TabIndex = 20
        Me.btn_Close.Text = "ปิด"
        Me.btn_Close.UseVisualStyleBackColor = true
        '
        'btn_SaveFootnote
        '
        Me.btn_SaveFootnote.Location = New System.Drawing.Point(611, 370)
        Me.btn_SaveFootnote.Name = "btn_SaveFootnote"
        Me.btn_SaveFootnote.Size = New System.Drawing.Size(94, 31)
        Me.btn_SaveFootnote.TabIndex = 21
        Me.btn_SaveFootnote.Text = "บันทึกหมายเหตุ"
        Me.btn_SaveFootnote.UseVisualStyleBackColor = true
        Me.btn_SaveFootnote.Visible = false
        '
        'dgv_Detail
        '
        Me.dgv_Detail.ChangeEscape = true
        Me.dgv_Detail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column5, Me.Column4, Me.CurrFootNote, Me.PrevFootNote})
        Me.dgv_Detail.DataColumns = Nothing
        Me.dgv_Detail.DataColumnsTable = Nothing
        Me.dgv_Detail.DataConnection = Nothing
        Me.dgv_Detail.Location = New System.Drawing.Point(8, 6)
        Me.dgv_Detail.Name = "dgv_Detail"
        Me.dgv_Detail.Size = New System.Drawing.Size(965, 358)
        Me.dgv_Detail.TabIndex = 18
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgv_Detail)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(981, 362)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Tax Footnote"
        '
        'Column1
        '
        Me.Column1.HeaderText = "No."
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        '
        'Column2
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column2.HeaderText = "Description"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 300
        '
        'Column3
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column3.HeaderText = "Account Link"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = true
        '
        'Column6
        '
        Me.Column6.HeaderText = "เล่มที่"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = true
        '
        'Column7
        '
        Me.Column7.HeaderText = "บทที่"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = true
        '
        'Column8
        '
        Me.Column8.HeaderText = "ตอนที่"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = true
        '
        'Column9
        '
        Me.Column9.HeaderText = "ลำดับภายในตอน"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = true
        '
        'Column5
        '
        Me.Column5.HeaderText = "ภาค"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = true
        '
        'Column4
        '
        Me.Column4.HeaderText = "หมายเหตุ"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = true
        '
        'CurrFootNote
        '
        Me.CurrFootNote.HeaderText = "CurrFootNote"
        Me.CurrFootNote.Name = "CurrFootNote"
        Me.CurrFootNote.ReadOnly = true
        '
        'PrevFootNote
        '
        Me.PrevFootNote.HeaderText = "PrevFootNote"
        Me.PrevFootNote.Name = "PrevFootNote"
        Me.PrevFootNote.ReadOnly = true
        '
        'Frm_ShowDetailsTax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(999, 411)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_SaveFootnote)
        Me.Controls.Add(Me.btn_Save)
        Me.KeyPreview = true
        Me.Name = "Frm_ShowDetailsTax"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tax Footnote"
        CType(Me.dgv_Detail,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents dgv_Detail As GenericDataGridView.GenericDataGridView
    Friend WithEvents btn_Save As Button
    Friend WithEvents btn_Close As Button
    Friend WithEvents btn_SaveFootnote As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents CurrFootNote As DataGridViewTextBoxColumn
    Friend WithEvents PrevFootNote As DataGridViewTextBoxColumn
End Class
