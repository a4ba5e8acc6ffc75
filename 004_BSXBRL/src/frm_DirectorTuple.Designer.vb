<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DirectorTuple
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
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.grp_date = New System.Windows.Forms.Panel()
        Me.chk_BRep = New System.Windows.Forms.CheckBox()
        Me.chk_Balsheet = New System.Windows.Forms.CheckBox()
        Me.btn_Ok = New System.Windows.Forms.Button()
        Me.dtp_br = New System.Windows.Forms.DateTimePicker()
        Me.dtp_bs = New System.Windows.Forms.DateTimePicker()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LstDetail = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GradientPanel1.SuspendLayout()
        Me.grp_date.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.SystemColors.Control
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.btn_close)
        Me.GradientPanel1.Controls.Add(Me.grp_date)
        Me.GradientPanel1.Controls.Add(Me.btn_save)
        Me.GradientPanel1.Controls.Add(Me.lbl_Name)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.DiagonalBackwardEqual
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.LightSteelBlue
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.RoyalBlue
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(1003, 525)
        Me.GradientPanel1.TabIndex = 8
        '
        'btn_close
        '
        Me.btn_close.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_close.Image = Global.App.ImageResources.close_2
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(907, 8)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(79, 27)
        Me.btn_close.TabIndex = 423
        Me.btn_close.Text = "당기"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'grp_date
        '
        Me.grp_date.BackColor = System.Drawing.Color.RoyalBlue
        Me.grp_date.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grp_date.Controls.Add(Me.Label1)
        Me.grp_date.Controls.Add(Me.chk_BRep)
        Me.grp_date.Controls.Add(Me.chk_Balsheet)
        Me.grp_date.Controls.Add(Me.btn_Ok)
        Me.grp_date.Controls.Add(Me.dtp_br)
        Me.grp_date.Controls.Add(Me.dtp_bs)
        Me.grp_date.Location = New System.Drawing.Point(13, 41)
        Me.grp_date.Name = "grp_date"
        Me.grp_date.Size = New System.Drawing.Size(535, 32)
        Me.grp_date.TabIndex = 422
        Me.grp_date.Visible = False
        '
        'chk_BRep
        '
        Me.chk_BRep.AutoSize = True
        Me.chk_BRep.Location = New System.Drawing.Point(219, 6)
        Me.chk_BRep.Name = "chk_BRep"
        Me.chk_BRep.Size = New System.Drawing.Size(138, 19)
        Me.chk_BRep.TabIndex = 453
        Me.chk_BRep.Text = " 주주 총회 보고일"
        Me.chk_BRep.UseVisualStyleBackColor = True
        '
        'chk_Balsheet
        '
        Me.chk_Balsheet.AutoSize = True
        Me.chk_Balsheet.Checked = True
        Me.chk_Balsheet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Balsheet.Location = New System.Drawing.Point(75, 7)
        Me.chk_Balsheet.Name = "chk_Balsheet"
        Me.chk_Balsheet.Size = New System.Drawing.Size(75, 19)
        Me.chk_Balsheet.TabIndex = 454
        Me.chk_Balsheet.Text = "재무제표 기준일"
        Me.chk_Balsheet.UseVisualStyleBackColor = True
        '
        'btn_Ok
        '
        Me.btn_Ok.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Ok.Image = Global.App.ImageResources._Select
        Me.btn_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Ok.Location = New System.Drawing.Point(304, 3)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(60, 27)
        Me.btn_Ok.TabIndex = 423
        Me.btn_Ok.Text = "적용   "
        Me.btn_Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Ok.UseVisualStyleBackColor = True
        '
        'dtp_br
        '
        Me.dtp_br.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_br.Location = New System.Drawing.Point(360, 4)
        Me.dtp_br.Name = "dtp_br"
        Me.dtp_br.Size = New System.Drawing.Size(160, 23)
        Me.dtp_br.TabIndex = 452
        '
        'dtp_bs
        '
        Me.dtp_bs.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_bs.Location = New System.Drawing.Point(143, 4)
        Me.dtp_bs.Name = "dtp_bs"
        Me.dtp_bs.Size = New System.Drawing.Size(160, 23)
        Me.dtp_bs.TabIndex = 451
        '
        'btn_save
        '
        Me.btn_save.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_save.Image = Global.App.ImageResources.save
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.Location = New System.Drawing.Point(739, 8)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(105, 27)
        Me.btn_save.TabIndex = 421
        Me.btn_save.Text = " DB 저장 "
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Name.Font = New System.Drawing.Font("", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lbl_Name.Location = New System.Drawing.Point(10, 15)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(119, 16)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = "Director(Tuple)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LstDetail)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 74)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(980, 446)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        '
        'LstDetail
        '
        Me.LstDetail.CheckBoxes = True
        Me.LstDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader5, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader8, Me.ColumnHeader7, Me.ColumnHeader9})
        Me.LstDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstDetail.FullRowSelect = True
        Me.LstDetail.Location = New System.Drawing.Point(3, 17)
        Me.LstDetail.Name = "LstDetail"
        Me.LstDetail.ShowGroups = False
        Me.LstDetail.Size = New System.Drawing.Size(974, 426)
        Me.LstDetail.TabIndex = 27
        Me.LstDetail.UseCompatibleStateImageBehavior = False
        Me.LstDetail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "직책"
        Me.ColumnHeader6.Width = 45
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "이사명"
        Me.ColumnHeader5.Width = 107
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "주주총회 이사선임일"
        Me.ColumnHeader1.Width = 107
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "주주총회 이사해임일"
        Me.ColumnHeader2.Width = 107
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "이사회 이사선임일"
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "이사회 이사해임일"
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "제공예외 사외이사"
        Me.ColumnHeader8.Width = 118
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "재무제표기준일"
        Me.ColumnHeader7.Width = 118
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "주주총회보고일"
        Me.ColumnHeader9.Width = 118
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("맑은 고딕", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 452
        Me.Label1.Text = "보고일자"
        '
        'frm_DirectorTuple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1003, 525)
        Me.Controls.Add(Me.GradientPanel1)
        Me.KeyPreview = True
        Me.Name = "frm_DirectorTuple"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_DirectorTuple"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.grp_date.ResumeLayout(False)
        Me.grp_date.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbl_Name As Label
    Friend WithEvents LstDetail As ListView
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents btn_save As Button
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents dtp_br As DateTimePicker
    Friend WithEvents dtp_bs As DateTimePicker
    Friend WithEvents btn_Ok As Button
    Friend WithEvents grp_date As Panel
    Friend WithEvents btn_close As Button
    Friend WithEvents chk_BRep As CheckBox
    Friend WithEvents chk_Balsheet As CheckBox
    Friend WithEvents Label1 As Label
End Class
