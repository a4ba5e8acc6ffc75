<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SelectComp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SelectComp))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.clm_UnitName = New System.Windows.Forms.ColumnHeader()
        Me.clm_UnitAddress = New System.Windows.Forms.ColumnHeader()
        Me.IdColumn = New System.Windows.Forms.ColumnHeader()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_UnitName, Me.clm_UnitAddress, Me.IdColumn})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(36, 34)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(256, 134)
        Me.ListView1.TabIndex = 9
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'clm_UnitName
        '
        Me.clm_UnitName.Text = "انتخاب شرکت"
        Me.clm_UnitName.Width = 250
        '
        'clm_UnitAddress
        '
        Me.clm_UnitAddress.Text = "آدرس بانک اطلاعاتی"
        Me.clm_UnitAddress.Width = 0
        '
        'IdColumn
        '
        Me.IdColumn.Text = "شناسه"
        Me.IdColumn.Width = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("B Nazanin", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(33, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(160, 18)
        Me.Label20.TabIndex = 37
        Me.Label20.Tag = ""
        Me.Label20.Text = "انتخاب وضعیت مالیاتی شرکت"
        '
        'Frm_SelectComp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 181)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.ListView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_SelectComp"
        Me.Text = "انتخاب وضعیت مالیاتی شرکت"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents clm_UnitName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_UnitAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents IdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
