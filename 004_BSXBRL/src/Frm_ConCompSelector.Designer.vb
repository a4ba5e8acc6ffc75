<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ConCompSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ConCompSelector))
        Me.clm_UnitAddress = New System.Windows.Forms.ColumnHeader()
        Me.ItemList = New System.Windows.Forms.ListView()
        Me.clm_UnitName = New System.Windows.Forms.ColumnHeader()
        Me.IdColumn = New System.Windows.Forms.ColumnHeader()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'clm_UnitAddress
        '
        Me.clm_UnitAddress.Text = "Unit Address"
        Me.clm_UnitAddress.Width = 0
        '
        'ItemList
        '
        Me.ItemList.CheckBoxes = True
        Me.ItemList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_UnitName, Me.clm_UnitAddress, Me.IdColumn})
        Me.ItemList.FullRowSelect = True
        Me.ItemList.Location = New System.Drawing.Point(-1, 0)
        Me.ItemList.Name = "lst"
        Me.ItemList.Size = New System.Drawing.Size(326, 107)
        Me.ItemList.TabIndex = 3
        Me.ItemList.UseCompatibleStateImageBehavior = False
        Me.ItemList.View = System.Windows.Forms.View.Details
        '
        'clm_UnitName
        '
        Me.clm_UnitName.Text = "Unit Name"
        Me.clm_UnitName.Width = 128
        '
        'IdColumn
        '
        Me.IdColumn.Text = "ID"
        Me.IdColumn.Width = 0
        '
        'Button1
        '
        Me.Button1.BackgroundImage = Global.App.ImageResources.Btn3
        Me.Button1.Font = My.Resources.fonts.ReqrdFont
        Me.Button1.Location = New System.Drawing.Point(88, 110)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(70, 26)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Frm_ConCompSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 135)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ItemList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_ConCompSelector"
        Me.Text = "Select Consolidation File"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents clm_UnitAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents ItemList As System.Windows.Forms.ListView
    Friend WithEvents clm_UnitName As System.Windows.Forms.ColumnHeader
    Friend WithEvents IdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
