<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SplitEntry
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_split = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.clm_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clm_BalType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.clm_Amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_displayname = New Microsoft.Web.WebUtil.WebTextBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.NameColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.IdColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_FullPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.lbl_Amount = New System.Windows.Forms.Label()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        CType(Me.dgv_split, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgv_split
        '
        Me.dgv_split.AllowUserToResizeRows = True
        Me.dgv_split.ChangeEscape = False
        Me.dgv_split.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_split.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm_Name, Me.Clm_BalType, Me.clm_Amount})
        Me.dgv_split.DataColumns = Nothing
        Me.dgv_split.DataColumnsTable = Nothing
        Me.dgv_split.DataConnection = Nothing
        Me.dgv_split.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_split.Location = New System.Drawing.Point(8, 136)
        Me.dgv_split.Name = "dgv_split"
        Me.dgv_split.Size = New System.Drawing.Size(480, 176)
        Me.dgv_split.TabIndex = 8
        '
        'clm_Name
        '
        Me.clm_Name.ReadOnly = True
        Me.clm_Name.HeaderText = "Name"
        Me.clm_Name.Name = "clm_Name"
        Me.clm_Name.Width = 180
        '
        'Clm_BalType
        '
        Me.Clm_BalType.ReadOnly = True
        Me.Clm_BalType.HeaderText = "Type"
        Me.Clm_BalType.Items.AddRange(New Object() {"CR", "DR"})
        Me.Clm_BalType.Name = "Clm_BalType"
        '
        'clm_Amount
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.clm_Amount.DefaultCellStyle = DataGridViewCellStyle1
        Me.clm_Amount.ReadOnly = True
        Me.clm_Amount.HeaderText = "Amount"
        Me.clm_Amount.Name = "clm_Amount"
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(496, 184)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(72, 24)
        Me.btn_Save.TabIndex = 9
        Me.btn_Save.Text = "OK"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(496, 216)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(72, 24)
        Me.btn_Close.TabIndex = 10
        Me.btn_Close.Text = "Cancel"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_displayname)
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 80)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'txt_displayname
        '
        Me.txt_displayname.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_displayname.BackColor = System.Drawing.SystemColors.Info
        Me.txt_displayname.Backcolor1 = System.Drawing.SystemColors.Info
        Me.txt_displayname.ConnectToListView = False
        Me.txt_displayname.CustomInputTypeString = Nothing
        Me.txt_displayname.EnterColor = System.Drawing.SystemColors.Info
        Me.txt_displayname.EnterFocusColor = System.Drawing.SystemColors.Window
        Me.txt_displayname.EnterForeColor = System.Drawing.Color.Black
        Me.txt_displayname.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_displayname.ForeColor = System.Drawing.Color.Black
        Me.txt_displayname.HelpString = ""
        Me.txt_displayname.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.ALPHABATESWITHSPACE
        Me.txt_displayname.IsValidated = False
        Me.txt_displayname.LeaveColor = System.Drawing.SystemColors.Info
        Me.txt_displayname.LeaveFocusColor = System.Drawing.SystemColors.Info
        Me.txt_displayname.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_displayname.ListView = Me.ListView1
        Me.txt_displayname.Location = New System.Drawing.Point(16, 24)
        Me.txt_displayname.MandatoryColor = System.Drawing.Color.WhiteSmoke
        Me.txt_displayname.MandatoryField = False
        Me.txt_displayname.Max = 4.94065645841247E-324R
        Me.txt_displayname.Min = 4.9406564584124654E-324R
        Me.txt_displayname.Name = "txt_displayname"
        Me.txt_displayname.OnEnterBackMoveFocus = False
        Me.txt_displayname.OnLeftRightMoveFocus = False
        Me.txt_displayname.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.txt_displayname.RegularExpression = Nothing
        Me.txt_displayname.RegularExpressionErrorMessage = Nothing
        Me.txt_displayname.SearchColumnIndex = 1
        Me.txt_displayname.ShowHelp = False
        Me.txt_displayname.ShowMessage = False
        Me.txt_displayname.Size = New System.Drawing.Size(224, 20)
        Me.txt_displayname.TabIndex = 1
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.IdColumn, Me.clm_FullPath})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(16, 48)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(224, 24)
        Me.ListView1.TabIndex = 3
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Text = "NAME"
        Me.NameColumn.Width = 0
        '
        'IdColumn
        '
        Me.IdColumn.Text = "ID"
        Me.IdColumn.Width = 0
        '
        'clm_FullPath
        '
        Me.clm_FullPath.Text = "Full_Path"
        Me.clm_FullPath.Width = 0
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Name.Location = New System.Drawing.Point(32, 16)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(113, 13)
        Me.lbl_Name.TabIndex = 11
        Me.lbl_Name.Text = "Name of Transaction"
        '
        'lbl_Amount
        '
        Me.lbl_Amount.AutoSize = True
        Me.lbl_Amount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Amount.Location = New System.Drawing.Point(360, 16)
        Me.lbl_Amount.Name = "lbl_Amount"
        Me.lbl_Amount.Size = New System.Drawing.Size(103, 13)
        Me.lbl_Amount.TabIndex = 12
        Me.lbl_Amount.Text = "Value of Transaction"
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.lbl_Amount)
        Me.GradientPanel1.Controls.Add(Me.lbl_Name)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.TopLeft_TopRight_BottomLeft_BottomRight
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.CornflowerBlue
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.CornflowerBlue
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GradientPanel1.Location = New System.Drawing.Point(8, 8)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(560, 32)
        Me.GradientPanel1.TabIndex = 13
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Location = New System.Drawing.Point(-8, -8)
        Me.FormCaption1.MaximizeBox = True
        Me.FormCaption1.MinimizeBox = True
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(584, 24)
        Me.FormCaption1.TabIndex = 14
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Frm_SplitEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(5.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 318)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.dgv_split)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Frm_SplitEntry"
        Me.Text = "Split Tally"
        CType(Me.dgv_split, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv_split As GenericDataGridView.GenericDataGridView
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_displayname As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents IdColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents lbl_Amount As System.Windows.Forms.Label
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents clm_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clm_BalType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents clm_Amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_FullPath As System.Windows.Forms.ColumnHeader
End Class
