Partial Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FixedAssetsExcel2))
        Dim ToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim ToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.ExcelObj = New AxOWC11.AxSpreadsheet()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AiGroupBox = New System.Windows.Forms.GroupBox()
        Me.btn_HideGrp = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.Excel_AI = New AxOWC11.AxSpreadsheet()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.AxSpreadsheet1 = New AxOWC11.AxSpreadsheet()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_type = New WebControl.WebCombo()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.AiCheckBox = New System.Windows.Forms.CheckBox()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.btn_Reset = New System.Windows.Forms.Button()
        Me.btn_Export = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_LoadData = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.AiGroupBox.SuspendLayout()
        CType(Me.Excel_AI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExcelObj
        '
        Me.ExcelObj.DataSource = Nothing
        Me.ExcelObj.Enabled = True
        Me.ExcelObj.Location = New System.Drawing.Point(20957, 1544)
        Me.ExcelObj.Name = "ExcelObj"
        Me.ExcelObj.OcxState = CType(resources.GetObject("ExcelObj.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ExcelObj.Size = New System.Drawing.Size(400, 500)
        Me.ExcelObj.TabIndex = 0
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(21861, 2355)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(90, 18)
        Me.Label131.TabIndex = 215
        Me.Label131.Text = "Label13"
        '
        'Button3
        '
        Me.Button3.BackgroundImage = Global.App.ImageResources.Btn3
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(767, 749)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(22, 27)
        Me.Button3.TabIndex = 194
        Me.Button3.Text = "Delete Pattern"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'Button1
        '
        Me.Button1.BackgroundImage = Global.App.ImageResources.Btn3
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(742, 749)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(22, 27)
        Me.Button1.TabIndex = 193
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.BackgroundImage = Global.App.ImageResources.Btn3
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(717, 749)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(22, 27)
        Me.Button2.TabIndex = 192
        Me.Button2.Text = "&Edit"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(7790, 1165)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(620, 475)
        Me.GroupBox1.TabIndex = 187
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(10053, 3440)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(752, 26)
        Me.Label28.TabIndex = 185
        Me.Label28.Text = "Voucher Qty"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(10053, 3404)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(752, 26)
        Me.Label27.TabIndex = 185
        Me.Label27.Text = "Voucher Qty"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(2760, 1369)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(214, 21)
        Me.Label10.TabIndex = 183
        Me.Label10.Text = "No"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(10861, 3597)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(214, 21)
        Me.Label13.TabIndex = 183
        Me.Label13.Text = "&No"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(5776, 2816)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(214, 21)
        Me.Label14.TabIndex = 183
        Me.Label14.Text = "&No"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(10053, 3512)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(752, 26)
        Me.Label29.TabIndex = 185
        Me.Label29.Text = "Discount Amount"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(10053, 3548)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(752, 26)
        Me.Label15.TabIndex = 185
        Me.Label15.Text = "Voucher Qty"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(10053, 3620)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(752, 26)
        Me.Label16.TabIndex = 185
        Me.Label16.Text = "Reference"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(10053, 3692)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(752, 26)
        Me.Label17.TabIndex = 185
        Me.Label17.Text = "Particular Type"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(10053, 3656)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(752, 26)
        Me.Label18.TabIndex = 185
        Me.Label18.Text = "Voucher Type"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(10053, 3728)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(752, 26)
        Me.Label19.TabIndex = 185
        Me.Label19.Text = "Voucher No"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(10053, 3764)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(752, 26)
        Me.Label20.TabIndex = 185
        Me.Label20.Text = "Period"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(10053, 3800)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(752, 26)
        Me.Label21.TabIndex = 185
        Me.Label21.Text = "Status"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(10053, 3872)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(752, 26)
        Me.Label22.TabIndex = 185
        Me.Label22.Text = "Remarks"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(10053, 3836)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(752, 26)
        Me.Label23.TabIndex = 185
        Me.Label23.Text = "Item No"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(10055, 3765)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(214, 21)
        Me.Label12.TabIndex = 183
        Me.Label12.Text = "No"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(10055, 3345)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(214, 21)
        Me.Label11.TabIndex = 183
        Me.Label11.Text = "Total Count"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(10055, 3729)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(214, 21)
        Me.Label9.TabIndex = 183
        Me.Label9.Text = "Particular Type"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(10055, 3873)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(214, 21)
        Me.Label8.TabIndex = 183
        Me.Label8.Text = "Voucher Type"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(10055, 3909)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(214, 21)
        Me.Label7.TabIndex = 183
        Me.Label7.Text = "Keyword Code"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(10055, 3837)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(214, 21)
        Me.Label6.TabIndex = 183
        Me.Label6.Text = "No"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(10055, 3621)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(214, 21)
        Me.Label5.TabIndex = 183
        Me.Label5.Text = "Status"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(10055, 3801)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(214, 21)
        Me.Label4.TabIndex = 183
        Me.Label4.Text = "Remarks"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(10055, 3693)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(214, 21)
        Me.Label3.TabIndex = 183
        Me.Label3.Text = "No"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AiGroupBox
        '
        Me.AiGroupBox.Controls.Add(Me.btn_HideGrp)
        Me.AiGroupBox.Controls.Add(Me.btn_OK)
        Me.AiGroupBox.Controls.Add(Me.Excel_AI)
        Me.AiGroupBox.ForeColor = System.Drawing.Color.Black
        Me.AiGroupBox.Location = New System.Drawing.Point(13373, 1642)
        Me.AiGroupBox.Name = "AiGroupBox"
        Me.AiGroupBox.Size = New System.Drawing.Size(8013, 1501)
        Me.AiGroupBox.TabIndex = 163
        Me.AiGroupBox.TabStop = False
        Me.AiGroupBox.Text = "Import from excel"
        Me.AiGroupBox.Visible = False
        '
        'btn_HideGrp
        '
        Me.btn_HideGrp.BackgroundImage = CType(resources.GetObject("btn_HideGrp.BackgroundImage"), System.Drawing.Image)
        Me.btn_HideGrp.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_HideGrp.Image = Global.App.ImageResources.close_1
        Me.btn_HideGrp.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_HideGrp.Location = New System.Drawing.Point(20944, 1068)
        Me.btn_HideGrp.Name = "btn_HideGrp"
        Me.btn_HideGrp.Size = New System.Drawing.Size(37, 34)
        Me.btn_HideGrp.TabIndex = 129
        Me.btn_HideGrp.Text = "&Close"
        Me.btn_HideGrp.UseVisualStyleBackColor = False
        '
        'btn_OK
        '
        Me.btn_OK.BackgroundImage = CType(resources.GetObject("btn_OK.BackgroundImage"), System.Drawing.Image)
        Me.btn_OK.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.Image = Global.App.ImageResources._Select
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_OK.Location = New System.Drawing.Point(20892, 1068)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(37, 34)
        Me.btn_OK.TabIndex = 127
        Me.btn_OK.Text = "31"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'Excel_AI
        '
        Me.Excel_AI.DataSource = Nothing
        Me.Excel_AI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Excel_AI.Enabled = True
        Me.Excel_AI.Location = New System.Drawing.Point(21, 50)
        Me.Excel_AI.Name = "Excel_AI"
        Me.Excel_AI.OcxState = CType(resources.GetObject("Excel_AI.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Excel_AI.Size = New System.Drawing.Size(7972, 1431)
        Me.Excel_AI.TabIndex = 128
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AxSpreadsheet1)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(7850, 2700)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(850, 616)
        Me.GroupBox2.TabIndex = 194
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        Me.GroupBox2.Visible = False
        '
        'AxSpreadsheet1
        '
        Me.AxSpreadsheet1.DataSource = Nothing
        Me.AxSpreadsheet1.Enabled = True
        Me.AxSpreadsheet1.Location = New System.Drawing.Point(60, 135)
        Me.AxSpreadsheet1.Name = "AxSpreadsheet1"
        Me.AxSpreadsheet1.OcxState = CType(resources.GetObject("AxSpreadsheet1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSpreadsheet1.Size = New System.Drawing.Size(723, 321)
        Me.AxSpreadsheet1.TabIndex = 0
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.lbl_Info)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.cmb_type)
        Me.GradientPanel1.Controls.Add(Me.WebCombo1)
        Me.GradientPanel1.Controls.Add(Me.AiCheckBox)
        Me.GradientPanel1.Controls.Add(Me.Label131)
        Me.GradientPanel1.Controls.Add(Me.AiGroupBox)
        Me.GradientPanel1.Controls.Add(Me.btn_Print)
        Me.GradientPanel1.Controls.Add(Me.Button2)
        Me.GradientPanel1.Controls.Add(Me.btn_Reset)
        Me.GradientPanel1.Controls.Add(Me.Button1)
        Me.GradientPanel1.Controls.Add(Me.btn_Export)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.Button3)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.btn_LoadData)
        Me.GradientPanel1.Controls.Add(Me.btn_save)
        Me.GradientPanel1.Controls.Add(Me.GroupBox2)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.GradientPanel
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.Lavender
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 644)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(1476, 112)
        Me.GradientPanel1.TabIndex = 37
        '
        'lbl_Info
        '
        Me.lbl_Info.AutoSize = True
        Me.lbl_Info.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Info.ForeColor = System.Drawing.Color.Black
        Me.lbl_Info.Location = New System.Drawing.Point(218, 47)
        Me.lbl_Info.Name = "lbl_Info"
        Me.lbl_Info.Size = New System.Drawing.Size(59, 18)
        Me.lbl_Info.TabIndex = 1664
        Me.lbl_Info.Text = "Info >>"
        Me.lbl_Info.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(947, 150)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 18)
        Me.Label1.TabIndex = 183
        Me.Label1.Text = "Bank Type"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_type
        '
        Me.cmb_type.BackColor = System.Drawing.Color.LightBlue
        ToolTip1.BackColor = CType(0, Long)
        ToolTip1.Centered = False
        ToolTip1.DelayTime = 500
        ToolTip1.ForeColor = CType(0, Long)
        ToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        ToolTip1.PopupOnDemand = False
        ToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        ToolTip1.TipFont = Nothing
        ToolTip1.TipText = Nothing
        ToolTip1.Title = Nothing
        ToolTip1.VisibleTime = 2000
        Me.cmb_type.BaloonToolTip = ToolTip1
        Me.cmb_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_type.EnterColor = System.Drawing.Color.LightSteelBlue
        Me.cmb_type.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_type.ForeColor = System.Drawing.Color.Black
        Me.cmb_type.FormattingEnabled = True
        Me.cmb_type.Items.AddRange(New Object() {"Saudi", "Foreign"})
        Me.cmb_type.LeaveColor = System.Drawing.Color.LightBlue
        Me.cmb_type.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_type.Location = New System.Drawing.Point(1201, 150)
        Me.cmb_type.Name = "cmb_type"
        Me.cmb_type.Size = New System.Drawing.Size(214, 26)
        Me.cmb_type.TabIndex = 2
        Me.cmb_type.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.LightBlue
        ToolTip2.BackColor = CType(0, Long)
        ToolTip2.Centered = False
        ToolTip2.DelayTime = 500
        ToolTip2.ForeColor = CType(0, Long)
        ToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        ToolTip2.PopupOnDemand = False
        ToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        ToolTip2.TipFont = Nothing
        ToolTip2.TipText = Nothing
        ToolTip2.Title = Nothing
        ToolTip2.VisibleTime = 2000
        Me.WebCombo1.BaloonToolTip = ToolTip2
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.Color.LightSteelBlue
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.Items.AddRange(New Object() {"Foreign", "Saudi"})
        Me.WebCombo1.LeaveColor = System.Drawing.Color.LightBlue
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(1201, 180)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(214, 26)
        Me.WebCombo1.TabIndex = 2
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'AiCheckBox
        '
        Me.AiCheckBox.AutoSize = True
        Me.AiCheckBox.ForeColor = System.Drawing.Color.Black
        Me.AiCheckBox.Location = New System.Drawing.Point(1414, 150)
        Me.AiCheckBox.Name = "AiCheckBox"
        Me.AiCheckBox.Size = New System.Drawing.Size(74, 18)
        Me.AiCheckBox.TabIndex = 3
        Me.AiCheckBox.Text = "WebCheck1"
        Me.AiCheckBox.UseVisualStyleBackColor = True
        '
        'btn_Print
        '
        Me.btn_Print.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_Print.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Print.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Print.Location = New System.Drawing.Point(496, 40)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(122, 34)
        Me.btn_Print.TabIndex = 134
        Me.btn_Print.Text = "Show DB Audit Info."
        Me.btn_Print.UseVisualStyleBackColor = False
        '
        'btn_Reset
        '
        Me.btn_Reset.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_Reset.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Reset.Image = Global.App.ImageResources.Import
        Me.btn_Reset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Reset.Location = New System.Drawing.Point(12, 40)
        Me.btn_Reset.Name = "btn_Reset"
        Me.btn_Reset.Size = New System.Drawing.Size(122, 34)
        Me.btn_Reset.TabIndex = 130
        Me.btn_Reset.Text = "&Reset"
        Me.btn_Reset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Reset.UseVisualStyleBackColor = False
        '
        'btn_Export
        '
        Me.btn_Export.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_Export.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Export.Image = Global.App.ImageResources.export
        Me.btn_Export.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Export.Location = New System.Drawing.Point(134, 40)
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(135, 34)
        Me.btn_Export.TabIndex = 125
        Me.btn_Export.Text = "Export"
        Me.btn_Export.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Export.UseVisualStyleBackColor = False
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_Close.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Image = Global.App.ImageResources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(947, 40)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(100, 34)
        Me.btn_Close.TabIndex = 126
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = False
        '
        'btn_LoadData
        '
        Me.btn_LoadData.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_LoadData.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_LoadData.Image = Global.App.ImageResources.Arrow
        Me.btn_LoadData.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_LoadData.Location = New System.Drawing.Point(622, 40)
        Me.btn_LoadData.Name = "btn_LoadData"
        Me.btn_LoadData.Size = New System.Drawing.Size(325, 34)
        Me.btn_LoadData.TabIndex = 0
        Me.btn_LoadData.Text = "Load Data"
        Me.btn_LoadData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_LoadData.UseVisualStyleBackColor = False
        Me.btn_LoadData.Visible = False
        '
        'btn_save
        '
        Me.btn_save.BackgroundImage = Global.App.ImageResources.Btn3
        Me.btn_save.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.Image = Global.App.ImageResources.save
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.Location = New System.Drawing.Point(622, 40)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(123, 34)
        Me.btn_save.TabIndex = 0
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = False
        '
        'frm_FixedAssetsExcel2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1476, 756)
        Me.Controls.Add(Me.ExcelObj)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_FixedAssetsExcel2"
        Me.Text = "Fixed Asset Schedule"
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.AiGroupBox.ResumeLayout(False)
        CType(Me.Excel_AI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
