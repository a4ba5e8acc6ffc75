Partial Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_FillTypedTable))
        Me.TT_Sheet = New unvell.ReoGrid.Worksheet(Me._components)
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ExcelObj = New AxOWC11.AxSpreadsheet()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chk_Applicable = New System.Windows.Forms.CheckBox()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.btn_FillDirector = New System.Windows.Forms.Button()
        Me.Chk_monet = New System.Windows.Forms.CheckBox()
        Me.Btn_FillDir = New System.Windows.Forms.Button()
        Me.grp_year = New System.Windows.Forms.GroupBox()
        Me.cmb_year = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn_AutoFill = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbl_Monetory = New System.Windows.Forms.Label()
        Me.Bt_Export = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.GradientPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.grp_year.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TT_Sheet
        '
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GradientPanel1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.GradientPanel1.Controls.Add(Me.lbl_ID)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.LightGray
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.WhiteSmoke
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(1371, 725)
        Me.GradientPanel1.TabIndex = 8
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 1)
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox3, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1371, 725)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ExcelObj)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1215, 684)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'ExcelObj
        '
        Me.ExcelObj.DataSource = Nothing
        Me.ExcelObj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExcelObj.Enabled = True
        Me.ExcelObj.Location = New System.Drawing.Point(3, 18)
        Me.ExcelObj.Name = "ExcelObj"
        Me.ExcelObj.OcxState = CType(resources.GetObject("ExcelObj.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ExcelObj.Size = New System.Drawing.Size(1209, 663)
        Me.ExcelObj.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label2.Size = New System.Drawing.Size(446, 30)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Label2"
        Me.Label2.UseCompatibleTextRendering = True
        Me.Label2.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.chk_Applicable)
        Me.GroupBox2.Controls.Add(Me.btn_Load)
        Me.GroupBox2.Controls.Add(Me.btn_FillDirector)
        Me.GroupBox2.Controls.Add(Me.Chk_monet)
        Me.GroupBox2.Controls.Add(Me.Btn_FillDir)
        Me.GroupBox2.Controls.Add(Me.grp_year)
        Me.GroupBox2.Controls.Add(Me.lbl_Name)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(1224, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(144, 684)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "      Fill table"
        '
        'chk_Applicable
        '
        Me.chk_Applicable.Checked = True
        Me.chk_Applicable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.chk_Applicable.Location = New System.Drawing.Point(13, 42)
        Me.chk_Applicable.Name = "chk_Applicable"
        Me.chk_Applicable.Size = New System.Drawing.Size(130, 23)
        Me.chk_Applicable.TabIndex = 0
        Me.chk_Applicable.Text = "غير قابل للتطبيق"
        Me.chk_Applicable.UseVisualStyleBackColor = True
        '
        'btn_Load
        '
        Me.btn_Load.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Load.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn_Load.Location = New System.Drawing.Point(10, 246)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(130, 30)
        Me.btn_Load.TabIndex = 2
        Me.btn_Load.Text = "تحميل الجدول الاول"
        Me.btn_Load.UseVisualStyleBackColor = True
        Me.btn_Load.Visible = False
        '
        'btn_FillDirector
        '
        Me.btn_FillDirector.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_FillDirector.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn_FillDirector.Location = New System.Drawing.Point(5, 618)
        Me.btn_FillDirector.Name = "btn_FillDirector"
        Me.btn_FillDirector.Size = New System.Drawing.Size(130, 30)
        Me.btn_FillDirector.TabIndex = 1
        Me.btn_FillDirector.Text = "بيانات المديرين"
        Me.btn_FillDirector.UseVisualStyleBackColor = True
        '
        'Chk_monet
        '
        Me.Chk_monet.Checked = True
        Me.Chk_monet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Chk_monet.Location = New System.Drawing.Point(10, 279)
        Me.Chk_monet.Name = "Chk_monet"
        Me.Chk_monet.Size = New System.Drawing.Size(130, 23)
        Me.Chk_monet.TabIndex = 3
        Me.Chk_monet.Text = "الوحدة النقدية"
        Me.Chk_monet.UseVisualStyleBackColor = True
        Me.Chk_monet.Visible = False
        '
        'Btn_FillDir
        '
        Me.Btn_FillDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_FillDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Btn_FillDir.Location = New System.Drawing.Point(7, 612)
        Me.Btn_FillDir.Name = "Btn_FillDir"
        Me.Btn_FillDir.Size = New System.Drawing.Size(130, 30)
        Me.Btn_FillDir.TabIndex = 32
        Me.Btn_FillDir.Text = "بيانات المديرين"
        Me.Btn_FillDir.UseVisualStyleBackColor = True
        '
        'grp_year
        '
        Me.grp_year.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_year.Controls.Add(Me.cmb_year)
        Me.grp_year.Controls.Add(Me.Label3)
        Me.grp_year.Location = New System.Drawing.Point(0, 133)
        Me.grp_year.Name = "grp_year"
        Me.grp_year.Size = New System.Drawing.Size(145, 91)
        Me.grp_year.TabIndex = 31
        Me.grp_year.TabStop = False
        '
        'cmb_year
        '
        Me.cmb_year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_year.FormattingEnabled = True
        Me.cmb_year.Items.AddRange(New Object() {"السنة الحالية", "السنة السابقة"})
        Me.cmb_year.Location = New System.Drawing.Point(16, 32)
        Me.cmb_year.Name = "cmb_year"
        Me.cmb_year.Size = New System.Drawing.Size(121, 21)
        Me.cmb_year.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3.Location = New System.Drawing.Point(47, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "إختار السنة"
        '
        'lbl_Name
        '
        Me.lbl_Name.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lbl_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lbl_Name.Location = New System.Drawing.Point(3, 11)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(80, 13)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = "lbl_Name"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.btn_AutoFill)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.lbl_Monetory)
        Me.GroupBox3.Controls.Add(Me.Bt_Export)
        Me.GroupBox3.Controls.Add(Me.btn_Save)
        Me.GroupBox3.Controls.Add(Me.btn_Close)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 693)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1365, 29)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label5.Location = New System.Drawing.Point(379, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(607, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Label5"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Button3.Location = New System.Drawing.Point(519, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 24)
        Me.Button3.TabIndex = 23
        Me.Button3.Text = "تقرير التدقيق"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'btn_AutoFill
        '
        Me.btn_AutoFill.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_AutoFill.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn_AutoFill.Location = New System.Drawing.Point(312, 4)
        Me.btn_AutoFill.Name = "btn_AutoFill"
        Me.btn_AutoFill.Size = New System.Drawing.Size(33, 24)
        Me.btn_AutoFill.TabIndex = 21
        Me.btn_AutoFill.Text = "استدعاء بيانات "
        Me.btn_AutoFill.UseVisualStyleBackColor = True
        Me.btn_AutoFill.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.Location = New System.Drawing.Point(181, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 24)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = "الوحدة النقدية"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(281, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 24)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "استدعاء"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lbl_Monetory
        '
        Me.lbl_Monetory.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lbl_Monetory.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lbl_Monetory.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lbl_Monetory.Location = New System.Drawing.Point(249, 17)
        Me.lbl_Monetory.Name = "lbl_Monetory"
        Me.lbl_Monetory.Size = New System.Drawing.Size(125, 11)
        Me.lbl_Monetory.TabIndex = 20
        Me.lbl_Monetory.Text = "lbl_Monetory"
        '
        'Bt_Export
        '
        Me.Bt_Export.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Bt_Export.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Bt_Export.Image = CType(resources.GetObject("Bt_Export.Image"), System.Drawing.Image)
        Me.Bt_Export.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Bt_Export.Location = New System.Drawing.Point(1188, 4)
        Me.Bt_Export.Name = "Bt_Export"
        Me.Bt_Export.Size = New System.Drawing.Size(82, 24)
        Me.Bt_Export.TabIndex = 19
        Me.Bt_Export.Text = "    استيراد"
        Me.Bt_Export.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bt_Export.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn_Save.Image = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Save.Location = New System.Drawing.Point(1271, 4)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(49, 24)
        Me.btn_Save.TabIndex = 17
        Me.btn_Save.Text = "       حفظ"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btn_Close.Image = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Close.Location = New System.Drawing.Point(1326, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(36, 24)
        Me.btn_Close.TabIndex = 15
        Me.btn_Close.Text = "  اغلاق"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Location = New System.Drawing.Point(1145, 70)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(48, 13)
        Me.lbl_ID.TabIndex = 7
        Me.lbl_ID.Text = "lbl_ID"
        Me.lbl_ID.Visible = False
        '
        'Frm_FillTypedTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1371, 725)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Frm_FillTypedTable"
        Me.Text = "ارفاق ملاحظات (ارقام متوقعة )"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grp_year.ResumeLayout(False)
        Me.grp_year.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TT_Sheet As unvell.ReoGrid.Worksheet
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents ExcelObj As AxOWC11.AxSpreadsheet
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk_Applicable As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Load As System.Windows.Forms.Button
    Friend WithEvents btn_FillDirector As System.Windows.Forms.Button
    Friend WithEvents Chk_monet As System.Windows.Forms.CheckBox
    Friend WithEvents Btn_FillDir As System.Windows.Forms.Button
    Friend WithEvents grp_year As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_year As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btn_AutoFill As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbl_Monetory As System.Windows.Forms.Label
    Friend WithEvents Bt_Export As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
End Class
