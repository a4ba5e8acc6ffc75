Imports System.ComponentModel
Partial Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frm_FixedAssetsExcel))
        ExcelObj = New AxOWC11.AxSpreadsheet()
        Label131 = New Label()
        Button3 = New Button()
        Button1 = New Button()
        Button2 = New Button()
        GroupBox1 = New GroupBox()
        Label28 = New Label()
        Label27 = New Label()
        Label10 = New Label()
        Label13 = New Label()
        Label14 = New Label()
        Label29 = New Label()
        Label15 = New Label()
        Label16 = New Label()
        Label17 = New Label()
        Label18 = New Label()
        Label19 = New Label()
        Label20 = New Label()
        Label21 = New Label()
        Label22 = New Label()
        Label23 = New Label()
        Label12 = New Label()
        Label11 = New Label()
        Label9 = New Label()
        Label8 = New Label()
        Label7 = New Label()
        Label6 = New Label()
        Label5 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        grp_AI = New GroupBox()
        btn_HideGrp = New Button()
        btn_OK = New Button()
        Excel_AI = New AxOWC11.AxSpreadsheet()
        GroupBox2 = New GroupBox()
        AxSpreadsheet1 = New AxOWC11.AxSpreadsheet()
        GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        chk_AI = New CheckBox()
        btn_Print = New Button()
        btn_Reset = New Button()
        btn_Export = New Button()
        btn_Close = New Button()
        btn_LoadData = New Button()
        btn_save = New Button()
        CType(Me.ExcelObj, ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        grp_AI.SuspendLayout()
        CType(Me.Excel_AI, ISupportInitialize).BeginInit()
        GroupBox2.SuspendLayout()
        CType(Me.AxSpreadsheet1, ISupportInitialize).BeginInit()
        GradientPanel1.SuspendLayout()
        SuspendLayout()
        '
        'ExcelObj
        '
        ExcelObj.DataSource = Nothing
        ExcelObj.Enabled = CBool(resources.GetObject("ExcelObj.Enabled"))
        ExcelObj.Location = CType(resources.GetObject("ExcelObj.Location"), Point)
        ExcelObj.Name = "ExcelObj"
        ExcelObj.OcxState = CType(resources.GetObject("ExcelObj.OcxState"), AxHost.State)
        ExcelObj.Size = CType(resources.GetObject("ExcelObj.Size"), Size)
        ExcelObj.TabIndex = CInt(resources.GetObject("ExcelObj.TabIndex"))
        '
        'Label131
        '
        Label131.AutoSize = CBool(resources.GetObject("Label131.AutoSize"))
        Label131.Location = CType(resources.GetObject("Label131.Location"), Point)
        Label131.Name = "Label131"
        Label131.Size = CType(resources.GetObject("Label131.Size"), Size)
        Label131.TabIndex = CInt(resources.GetObject("Label131.TabIndex"))
        Label131.Text = resources.GetString("Label131.Text")
        '
        'Button3
        '
        Button3.Location = CType(resources.GetObject("Button3.Location"), Point)
        Button3.Name = "Button3"
        Button3.Size = CType(resources.GetObject("Button3.Size"), Size)
        Button3.TabIndex = CInt(resources.GetObject("Button3.TabIndex"))
        Button3.Text = resources.GetString("Button3.Text")
        Button3.UseVisualStyleBackColor = CBool(resources.GetObject("Button3.UseVisualStyleBackColor"))
        Button3.Visible = CBool(resources.GetObject("Button3.Visible"))
        '
        'Button1
        '
        Button1.Location = CType(resources.GetObject("Button1.Location"), Point)
        Button1.Name = "Button1"
        Button1.Size = CType(resources.GetObject("Button1.Size"), Size)
        Button1.TabIndex = CInt(resources.GetObject("Button1.TabIndex"))
        Button1.Text = resources.GetString("Button1.Text")
        Button1.UseVisualStyleBackColor = CBool(resources.GetObject("Button1.UseVisualStyleBackColor"))
        Button1.Visible = CBool(resources.GetObject("Button1.Visible"))
        '
        'Button2
        '
        Button2.Location = CType(resources.GetObject("Button2.Location"), Point)
        Button2.Name = "Button2"
        Button2.Size = CType(resources.GetObject("Button2.Size"), Size)
        Button2.TabIndex = CInt(resources.GetObject("Button2.TabIndex"))
        Button2.Text = resources.GetString("Button2.Text")
        Button2.UseVisualStyleBackColor = CBool(resources.GetObject("Button2.UseVisualStyleBackColor"))
        Button2.Visible = CBool(resources.GetObject("Button2.Visible"))
        '
        'GroupBox1
        '
        GroupBox1.Controls.Add(Label28)
        GroupBox1.Controls.Add(Label27)
        GroupBox1.Controls.Add(Label10)
        GroupBox1.Controls.Add(Label13)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Controls.Add(Label29)
        GroupBox1.Controls.Add(Label15)
        GroupBox1.Controls.Add(Label16)
        GroupBox1.Controls.Add(Label17)
        GroupBox1.Controls.Add(Label18)
        GroupBox1.Controls.Add(Label19)
        GroupBox1.Controls.Add(Label20)
        GroupBox1.Controls.Add(Label21)
        GroupBox1.Controls.Add(Label22)
        GroupBox1.Controls.Add(Label23)
        GroupBox1.Controls.Add(Label12)
        GroupBox1.Controls.Add(Label11)
        GroupBox1.Controls.Add(Label9)
        GroupBox1.Controls.Add(Label8)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.ForeColor = CType(resources.GetObject("GroupBox1.ForeColor"), Color)
        GroupBox1.Location = CType(resources.GetObject("GroupBox1.Location"), Point)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = CType(resources.GetObject("GroupBox1.Size"), Size)
        GroupBox1.TabIndex = CInt(resources.GetObject("GroupBox1.TabIndex"))
        GroupBox1.TabStop = CBool(resources.GetObject("GroupBox1.TabStop"))
        GroupBox1.Text = resources.GetString("GroupBox1.Text")
        '
        'Label28
        '
        Label28.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label28.BorderStyle = CType(resources.GetObject("Label28.BorderStyle"), BorderStyle)
        Label28.Font = New Font(CStr(resources.GetObject("Label28.Font")), CSng(resources.GetObject("Label28.Font1")), CType(resources.GetObject("Label28.Font2"), FontStyle), CType(resources.GetObject("Label28.Font3"), GraphicsUnit), CType(resources.GetObject("Label28.Font4"), Byte))
        Label28.ForeColor = CType(resources.GetObject("Label28.ForeColor"), Color)
        Label28.Location = CType(resources.GetObject("Label28.Location"), Point)
        Label28.Name = "Label28"
        Label28.Size = CType(resources.GetObject("Label28.Size"), Size)
        Label28.TabIndex = CInt(resources.GetObject("Label28.TabIndex"))
        Label28.Text = resources.GetString("Label28.Text")
        Label28.TextAlign = CType(resources.GetObject("Label28.TextAlign"), ContentAlignment)
        '
        'Label27
        '
        Label27.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label27.BorderStyle = CType(resources.GetObject("Label27.BorderStyle"), BorderStyle)
        Label27.Font = New Font(CStr(resources.GetObject("Label27.Font")), CSng(resources.GetObject("Label27.Font1")), CType(resources.GetObject("Label27.Font2"), FontStyle), CType(resources.GetObject("Label27.Font3"), GraphicsUnit), CType(resources.GetObject("Label27.Font4"), Byte))
        Label27.ForeColor = CType(resources.GetObject("Label27.ForeColor"), Color)
        Label27.Location = CType(resources.GetObject("Label27.Location"), Point)
        Label27.Name = "Label27"
        Label27.Size = CType(resources.GetObject("Label27.Size"), Size)
        Label27.TabIndex = CInt(resources.GetObject("Label27.TabIndex"))
        Label27.Text = resources.GetString("Label27.Text")
        Label27.TextAlign = CType(resources.GetObject("Label27.TextAlign"), ContentAlignment)
        '
        'Label10
        '
        Label10.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label10.Font = New Font(CStr(resources.GetObject("Label10.Font")), CSng(resources.GetObject("Label10.Font1")), CType(resources.GetObject("Label10.Font2"), FontStyle), CType(resources.GetObject("Label10.Font3"), GraphicsUnit), CType(resources.GetObject("Label10.Font4"), Byte))
        Label10.ForeColor = CType(resources.GetObject("Label10.ForeColor"), Color)
        Label10.Location = CType(resources.GetObject("Label10.Location"), Point)
        Label10.Name = "Label10"
        Label10.Size = CType(resources.GetObject("Label10.Size"), Size)
        Label10.TabIndex = CInt(resources.GetObject("Label10.TabIndex"))
        Label10.Text = resources.GetString("Label10.Text")
        Label10.TextAlign = CType(resources.GetObject("Label10.TextAlign"), ContentAlignment)
        '
        'Label13
        '
        Label13.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label13.Font = New Font(CStr(resources.GetObject("Label13.Font")), CSng(resources.GetObject("Label13.Font1")), CType(resources.GetObject("Label13.Font2"), FontStyle), CType(resources.GetObject("Label13.Font3"), GraphicsUnit), CType(resources.GetObject("Label13.Font4"), Byte))
        Label13.ForeColor = CType(resources.GetObject("Label13.ForeColor"), Color)
        Label13.Location = CType(resources.GetObject("Label13.Location"), Point)
        Label13.Name = "Label13"
        Label13.Size = CType(resources.GetObject("Label13.Size"), Size)
        Label13.TabIndex = CInt(resources.GetObject("Label13.TabIndex"))
        Label13.Text = resources.GetString("Label13.Text")
        Label13.TextAlign = CType(resources.GetObject("Label13.TextAlign"), ContentAlignment)
        '
        'Label14
        '
        Label14.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label14.Font = New Font(CStr(resources.GetObject("Label14.Font")), CSng(resources.GetObject("Label14.Font1")), CType(resources.GetObject("Label14.Font2"), FontStyle), CType(resources.GetObject("Label14.Font3"), GraphicsUnit), CType(resources.GetObject("Label14.Font4"), Byte))
        Label14.ForeColor = CType(resources.GetObject("Label14.ForeColor"), Color)
        Label14.Location = CType(resources.GetObject("Label14.Location"), Point)
        Label14.Name = "Label14"
        Label14.Size = CType(resources.GetObject("Label14.Size"), Size)
        Label14.TabIndex = CInt(resources.GetObject("Label14.TabIndex"))
        Label14.Text = resources.GetString("Label14.Text")
        Label14.TextAlign = CType(resources.GetObject("Label14.TextAlign"), ContentAlignment)
        '
        'Label29
        '
        Label29.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label29.BorderStyle = CType(resources.GetObject("Label29.BorderStyle"), BorderStyle)
        Label29.Font = New Font(CStr(resources.GetObject("Label29.Font")), CSng(resources.GetObject("Label29.Font1")), CType(resources.GetObject("Label29.Font2"), FontStyle), CType(resources.GetObject("Label29.Font3"), GraphicsUnit), CType(resources.GetObject("Label29.Font4"), Byte))
        Label29.ForeColor = CType(resources.GetObject("Label29.ForeColor"), Color)
        Label29.Location = CType(resources.GetObject("Label29.Location"), Point)
        Label29.Name = "Label29"
        Label29.Size = CType(resources.GetObject("Label29.Size"), Size)
        Label29.TabIndex = CInt(resources.GetObject("Label29.TabIndex"))
        Label29.Text = resources.GetString("Label29.Text")
        Label29.TextAlign = CType(resources.GetObject("Label29.TextAlign"), ContentAlignment)
        '
        'Label15
        '
        Label15.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label15.BorderStyle = CType(resources.GetObject("Label15.BorderStyle"), BorderStyle)
        Label15.Font = New Font(CStr(resources.GetObject("Label15.Font")), CSng(resources.GetObject("Label15.Font1")), CType(resources.GetObject("Label15.Font2"), FontStyle), CType(resources.GetObject("Label15.Font3"), GraphicsUnit), CType(resources.GetObject("Label15.Font4"), Byte))
        Label15.ForeColor = CType(resources.GetObject("Label15.ForeColor"), Color)
        Label15.Location = CType(resources.GetObject("Label15.Location"), Point)
        Label15.Name = "Label15"
        Label15.Size = CType(resources.GetObject("Label15.Size"), Size)
        Label15.TabIndex = CInt(resources.GetObject("Label15.TabIndex"))
        Label15.Text = resources.GetString("Label15.Text")
        Label15.TextAlign = CType(resources.GetObject("Label15.TextAlign"), ContentAlignment)
        '
        'Label16
        '
        Label16.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label16.BorderStyle = CType(resources.GetObject("Label16.BorderStyle"), BorderStyle)
        Label16.Font = New Font(CStr(resources.GetObject("Label16.Font")), CSng(resources.GetObject("Label16.Font1")), CType(resources.GetObject("Label16.Font2"), FontStyle), CType(resources.GetObject("Label16.Font3"), GraphicsUnit), CType(resources.GetObject("Label16.Font4"), Byte))
        Label16.ForeColor = CType(resources.GetObject("Label16.ForeColor"), Color)
        Label16.Location = CType(resources.GetObject("Label16.Location"), Point)
        Label16.Name = "Label16"
        Label16.Size = CType(resources.GetObject("Label16.Size"), Size)
        Label16.TabIndex = CInt(resources.GetObject("Label16.TabIndex"))
        Label16.Text = resources.GetString("Label16.Text")
        Label16.TextAlign = CType(resources.GetObject("Label16.TextAlign"), ContentAlignment)
        '
        'Label17
        '
        Label17.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label17.BorderStyle = CType(resources.GetObject("Label17.BorderStyle"), BorderStyle)
        Label17.Font = New Font(CStr(resources.GetObject("Label17.Font")), CSng(resources.GetObject("Label17.Font1")), CType(resources.GetObject("Label17.Font2"), FontStyle), CType(resources.GetObject("Label17.Font3"), GraphicsUnit), CType(resources.GetObject("Label17.Font4"), Byte))
        Label17.ForeColor = CType(resources.GetObject("Label17.ForeColor"), Color)
        Label17.Location = CType(resources.GetObject("Label17.Location"), Point)
        Label17.Name = "Label17"
        Label17.Size = CType(resources.GetObject("Label17.Size"), Size)
        Label17.TabIndex = CInt(resources.GetObject("Label17.TabIndex"))
        Label17.Text = resources.GetString("Label17.Text")
        Label17.TextAlign = CType(resources.GetObject("Label17.TextAlign"), ContentAlignment)
        '
        'Label18
        '
        Label18.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label18.BorderStyle = CType(resources.GetObject("Label18.BorderStyle"), BorderStyle)
        Label18.Font = New Font(CStr(resources.GetObject("Label18.Font")), CSng(resources.GetObject("Label18.Font1")), CType(resources.GetObject("Label18.Font2"), FontStyle), CType(resources.GetObject("Label18.Font3"), GraphicsUnit), CType(resources.GetObject("Label18.Font4"), Byte))
        Label18.ForeColor = CType(resources.GetObject("Label18.ForeColor"), Color)
        Label18.Location = CType(resources.GetObject("Label18.Location"), Point)
        Label18.Name = "Label18"
        Label18.Size = CType(resources.GetObject("Label18.Size"), Size)
        Label18.TabIndex = CInt(resources.GetObject("Label18.TabIndex"))
        Label18.Text = resources.GetString("Label18.Text")
        Label18.TextAlign = CType(resources.GetObject("Label18.TextAlign"), ContentAlignment)
        '
        'Label19
        '
        Label19.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label19.BorderStyle = CType(resources.GetObject("Label19.BorderStyle"), BorderStyle)
        Label19.Font = New Font(CStr(resources.GetObject("Label19.Font")), CSng(resources.GetObject("Label19.Font1")), CType(resources.GetObject("Label19.Font2"), FontStyle), CType(resources.GetObject("Label19.Font3"), GraphicsUnit), CType(resources.GetObject("Label19.Font4"), Byte))
        Label19.ForeColor = CType(resources.GetObject("Label19.ForeColor"), Color)
        Label19.Location = CType(resources.GetObject("Label19.Location"), Point)
        Label19.Name = "Label19"
        Label19.Size = CType(resources.GetObject("Label19.Size"), Size)
        Label19.TabIndex = CInt(resources.GetObject("Label19.TabIndex"))
        Label19.Text = resources.GetString("Label19.Text")
        Label19.TextAlign = CType(resources.GetObject("Label19.TextAlign"), ContentAlignment)
        '
        'Label20
        '
        Label20.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label20.BorderStyle = CType(resources.GetObject("Label20.BorderStyle"), BorderStyle)
        Label20.Font = New Font(CStr(resources.GetObject("Label20.Font")), CSng(resources.GetObject("Label20.Font1")), CType(resources.GetObject("Label20.Font2"), FontStyle), CType(resources.GetObject("Label20.Font3"), GraphicsUnit), CType(resources.GetObject("Label20.Font4"), Byte))
        Label20.ForeColor = CType(resources.GetObject("Label20.ForeColor"), Color)
        Label20.Location = CType(resources.GetObject("Label20.Location"), Point)
        Label20.Name = "Label20"
        Label20.Size = CType(resources.GetObject("Label20.Size"), Size)
        Label20.TabIndex = CInt(resources.GetObject("Label20.TabIndex"))
        Label20.Text = resources.GetString("Label20.Text")
        Label20.TextAlign = CType(resources.GetObject("Label20.TextAlign"), ContentAlignment)
        '
        'Label21
        '
        Label21.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label21.BorderStyle = CType(resources.GetObject("Label21.BorderStyle"), BorderStyle)
        Label21.Font = New Font(CStr(resources.GetObject("Label21.Font")), CSng(resources.GetObject("Label21.Font1")), CType(resources.GetObject("Label21.Font2"), FontStyle), CType(resources.GetObject("Label21.Font3"), GraphicsUnit), CType(resources.GetObject("Label21.Font4"), Byte))
        Label21.ForeColor = CType(resources.GetObject("Label21.ForeColor"), Color)
        Label21.Location = CType(resources.GetObject("Label21.Location"), Point)
        Label21.Name = "Label21"
        Label21.Size = CType(resources.GetObject("Label21.Size"), Size)
        Label21.TabIndex = CInt(resources.GetObject("Label21.TabIndex"))
        Label21.Text = resources.GetString("Label21.Text")
        Label21.TextAlign = CType(resources.GetObject("Label21.TextAlign"), ContentAlignment)
        '
        'Label22
        '
        Label22.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label22.BorderStyle = CType(resources.GetObject("Label22.BorderStyle"), BorderStyle)
        Label22.Font = New Font(CStr(resources.GetObject("Label22.Font")), CSng(resources.GetObject("Label22.Font1")), CType(resources.GetObject("Label22.Font2"), FontStyle), CType(resources.GetObject("Label22.Font3"), GraphicsUnit), CType(resources.GetObject("Label22.Font4"), Byte))
        Label22.ForeColor = CType(resources.GetObject("Label22.ForeColor"), Color)
        Label22.Location = CType(resources.GetObject("Label22.Location"), Point)
        Label22.Name = "Label22"
        Label22.Size = CType(resources.GetObject("Label22.Size"), Size)
        Label22.TabIndex = CInt(resources.GetObject("Label22.TabIndex"))
        Label22.Text = resources.GetString("Label22.Text")
        Label22.TextAlign = CType(resources.GetObject("Label22.TextAlign"), ContentAlignment)
        '
        'Label23
        '
        Label23.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label23.BorderStyle = CType(resources.GetObject("Label23.BorderStyle"), BorderStyle)
        Label23.Font = New Font(CStr(resources.GetObject("Label23.Font")), CSng(resources.GetObject("Label23.Font1")), CType(resources.GetObject("Label23.Font2"), FontStyle), CType(resources.GetObject("Label23.Font3"), GraphicsUnit), CType(resources.GetObject("Label23.Font4"), Byte))
        Label23.ForeColor = CType(resources.GetObject("Label23.ForeColor"), Color)
        Label23.Location = CType(resources.GetObject("Label23.Location"), Point)
        Label23.Name = "Label23"
        Label23.Size = CType(resources.GetObject("Label23.Size"), Size)
        Label23.TabIndex = CInt(resources.GetObject("Label23.TabIndex"))
        Label23.Text = resources.GetString("Label23.Text")
        Label23.TextAlign = CType(resources.GetObject("Label23.TextAlign"), ContentAlignment)
        '
        'Label12
        '
        Label12.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label12.Font = New Font(CStr(resources.GetObject("Label12.Font")), CSng(resources.GetObject("Label12.Font1")), CType(resources.GetObject("Label12.Font2"), FontStyle), CType(resources.GetObject("Label12.Font3"), GraphicsUnit), CType(resources.GetObject("Label12.Font4"), Byte))
        Label12.ForeColor = CType(resources.GetObject("Label12.ForeColor"), Color)
        Label12.Location = CType(resources.GetObject("Label12.Location"), Point)
        Label12.Name = "Label12"
        Label12.Size = CType(resources.GetObject("Label12.Size"), Size)
        Label12.TabIndex = CInt(resources.GetObject("Label12.TabIndex"))
        Label12.Text = resources.GetString("Label12.Text")
        Label12.TextAlign = CType(resources.GetObject("Label12.TextAlign"), ContentAlignment)
        '
        'Label11
        '
        Label11.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label11.Font = New Font(CStr(resources.GetObject("Label11.Font")), CSng(resources.GetObject("Label11.Font1")), CType(resources.GetObject("Label11.Font2"), FontStyle), CType(resources.GetObject("Label11.Font3"), GraphicsUnit), CType(resources.GetObject("Label11.Font4"), Byte))
        Label11.ForeColor = CType(resources.GetObject("Label11.ForeColor"), Color)
        Label11.Location = CType(resources.GetObject("Label11.Location"), Point)
        Label11.Name = "Label11"
        Label11.Size = CType(resources.GetObject("Label11.Size"), Size)
        Label11.TabIndex = CInt(resources.GetObject("Label11.TabIndex"))
        Label11.Text = resources.GetString("Label11.Text")
        Label11.TextAlign = CType(resources.GetObject("Label11.TextAlign"), ContentAlignment)
        '
        'Label9
        '
        Label9.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label9.Font = New Font(CStr(resources.GetObject("Label9.Font")), CSng(resources.GetObject("Label9.Font1")), CType(resources.GetObject("Label9.Font2"), FontStyle), CType(resources.GetObject("Label9.Font3"), GraphicsUnit), CType(resources.GetObject("Label9.Font4"), Byte))
        Label9.ForeColor = CType(resources.GetObject("Label9.ForeColor"), Color)
        Label9.Location = CType(resources.GetObject("Label9.Location"), Point)
        Label9.Name = "Label9"
        Label9.Size = CType(resources.GetObject("Label9.Size"), Size)
        Label9.TabIndex = CInt(resources.GetObject("Label9.TabIndex"))
        Label9.Text = resources.GetString("Label9.Text")
        Label9.TextAlign = CType(resources.GetObject("Label9.TextAlign"), ContentAlignment)
        '
        'Label8
        '
        Label8.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label8.Font = New Font(CStr(resources.GetObject("Label8.Font")), CSng(resources.GetObject("Label8.Font1")), CType(resources.GetObject("Label8.Font2"), FontStyle), CType(resources.GetObject("Label8.Font3"), GraphicsUnit), CType(resources.GetObject("Label8.Font4"), Byte))
        Label8.ForeColor = CType(resources.GetObject("Label8.ForeColor"), Color)
        Label8.Location = CType(resources.GetObject("Label8.Location"), Point)
        Label8.Name = "Label8"
        Label8.Size = CType(resources.GetObject("Label8.Size"), Size)
        Label8.TabIndex = CInt(resources.GetObject("Label8.TabIndex"))
        Label8.Text = resources.GetString("Label8.Text")
        Label8.TextAlign = CType(resources.GetObject("Label8.TextAlign"), ContentAlignment)
        '
        'Label7
        '
        Label7.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label7.Font = New Font(CStr(resources.GetObject("Label7.Font")), CSng(resources.GetObject("Label7.Font1")), CType(resources.GetObject("Label7.Font2"), FontStyle), CType(resources.GetObject("Label7.Font3"), GraphicsUnit), CType(resources.GetObject("Label7.Font4"), Byte))
        Label7.ForeColor = CType(resources.GetObject("Label7.ForeColor"), Color)
        Label7.Location = CType(resources.GetObject("Label7.Location"), Point)
        Label7.Name = "Label7"
        Label7.Size = CType(resources.GetObject("Label7.Size"), Size)
        Label7.TabIndex = CInt(resources.GetObject("Label7.TabIndex"))
        Label7.Text = resources.GetString("Label7.Text")
        Label7.TextAlign = CType(resources.GetObject("Label7.TextAlign"), ContentAlignment)
        '
        'Label6
        '
        Label6.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label6.Font = New Font(CStr(resources.GetObject("Label6.Font")), CSng(resources.GetObject("Label6.Font1")), CType(resources.GetObject("Label6.Font2"), FontStyle), CType(resources.GetObject("Label6.Font3"), GraphicsUnit), CType(resources.GetObject("Label6.Font4"), Byte))
        Label6.ForeColor = CType(resources.GetObject("Label6.ForeColor"), Color)
        Label6.Location = CType(resources.GetObject("Label6.Location"), Point)
        Label6.Name = "Label6"
        Label6.Size = CType(resources.GetObject("Label6.Size"), Size)
        Label6.TabIndex = CInt(resources.GetObject("Label6.TabIndex"))
        Label6.Text = resources.GetString("Label6.Text")
        Label6.TextAlign = CType(resources.GetObject("Label6.TextAlign"), ContentAlignment)
        '
        'Label5
        '
        Label5.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label5.Font = New Font(CStr(resources.GetObject("Label5.Font")), CSng(resources.GetObject("Label5.Font1")), CType(resources.GetObject("Label5.Font2"), FontStyle), CType(resources.GetObject("Label5.Font3"), GraphicsUnit), CType(resources.GetObject("Label5.Font4"), Byte))
        Label5.ForeColor = CType(resources.GetObject("Label5.ForeColor"), Color)
        Label5.Location = CType(resources.GetObject("Label5.Location"), Point)
        Label5.Name = "Label5"
        Label5.Size = CType(resources.GetObject("Label5.Size"), Size)
        Label5.TabIndex = CInt(resources.GetObject("Label5.TabIndex"))
        Label5.Text = resources.GetString("Label5.Text")
        Label5.TextAlign = CType(resources.GetObject("Label5.TextAlign"), ContentAlignment)
        '
        'Label4
        '
        Label4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label4.Font = New Font(CStr(resources.GetObject("Label4.Font")), CSng(resources.GetObject("Label4.Font1")), CType(resources.GetObject("Label4.Font2"), FontStyle), CType(resources.GetObject("Label4.Font3"), GraphicsUnit), CType(resources.GetObject("Label4.Font4"), Byte))
        Label4.ForeColor = CType(resources.GetObject("Label4.ForeColor"), Color)
        Label4.Location = CType(resources.GetObject("Label4.Location"), Point)
        Label4.Name = "Label4"
        Label4.Size = CType(resources.GetObject("Label4.Size"), Size)
        Label4.TabIndex = CInt(resources.GetObject("Label4.TabIndex"))
        Label4.Text = resources.GetString("Label4.Text")
        Label4.TextAlign = CType(resources.GetObject("Label4.TextAlign"), ContentAlignment)
        '
        'Label3
        '
        Label3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label3.Font = New Font(CStr(resources.GetObject("Label3.Font")), CSng(resources.GetObject("Label3.Font1")), CType(resources.GetObject("Label3.Font2"), FontStyle), CType(resources.GetObject("Label3.Font3"), GraphicsUnit), CType(resources.GetObject("Label3.Font4"), Byte))
        Label3.ForeColor = CType(resources.GetObject("Label3.ForeColor"), Color)
        Label3.Location = CType(resources.GetObject("Label3.Location"), Point)
        Label3.Name = "Label3"
        Label3.Size = CType(resources.GetObject("Label3.Size"), Size)
        Label3.TabIndex = CInt(resources.GetObject("Label3.TabIndex"))
        Label3.Text = resources.GetString("Label3.Text")
        Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), ContentAlignment)
        '
        'grp_AI
        '
        grp_AI.Controls.Add(btn_HideGrp)
        grp_AI.Controls.Add(btn_OK)
        grp_AI.Controls.Add(Excel_AI)
        grp_AI.ForeColor = CType(resources.GetObject("grp_AI.ForeColor"), Color)
        grp_AI.Location = CType(resources.GetObject("grp_AI.Location"), Point)
        grp_AI.Name = "grp_AI"
        grp_AI.Size = CType(resources.GetObject("grp_AI.Size"), Size)
        grp_AI.TabIndex = CInt(resources.GetObject("grp_AI.TabIndex"))
        grp_AI.TabStop = CBool(resources.GetObject("grp_AI.TabStop"))
        grp_AI.Text = resources.GetString("grp_AI.Text")
        grp_AI.Visible = CBool(resources.GetObject("grp_AI.Visible"))
        '
        'btn_HideGrp
        '
        btn_HideGrp.Image = My.Resources.Resources.close_1
        btn_HideGrp.ImageAlign = CType(resources.GetObject("btn_HideGrp.ImageAlign"), ContentAlignment)
        btn_HideGrp.Location = CType(resources.GetObject("btn_HideGrp.Location"), Point)
        btn_HideGrp.Name = "btn_HideGrp"
        btn_HideGrp.Size = CType(resources.GetObject("btn_HideGrp.Size"), Size)
        btn_HideGrp.TabIndex = CInt(resources.GetObject("btn_HideGrp.TabIndex"))
        btn_HideGrp.Text = resources.GetString("btn_HideGrp.Text")
        btn_HideGrp.UseVisualStyleBackColor = CBool(resources.GetObject("btn_HideGrp.UseVisualStyleBackColor"))
        '
        'btn_OK
        '
        btn_OK.Image = My.Resources.Resources._Select
        btn_OK.ImageAlign = CType(resources.GetObject("btn_OK.ImageAlign"), ContentAlignment)
        btn_OK.Location = CType(resources.GetObject("btn_OK.Location"), Point)
        btn_OK.Name = "btn_OK"
        btn_OK.Size = CType(resources.GetObject("btn_OK.Size"), Size)
        btn_OK.TabIndex = CInt(resources.GetObject("btn_OK.TabIndex"))
        btn_OK.Text = resources.GetString("btn_OK.Text")
        btn_OK.UseVisualStyleBackColor = CBool(resources.GetObject("btn_OK.UseVisualStyleBackColor"))
        '
        'Excel_AI
        '
        Excel_AI.DataSource = Nothing
        Excel_AI.Dock = CType(resources.GetObject("Excel_AI.Dock"), DockStyle)
        Excel_AI.Enabled = CBool(resources.GetObject("Excel_AI.Enabled"))
        Excel_AI.Location = CType(resources.GetObject("Excel_AI.Location"), Point)
        Excel_AI.Name = "Excel_AI"
        Excel_AI.OcxState = CType(resources.GetObject("Excel_AI.OcxState"), AxHost.State)
        Excel_AI.Size = CType(resources.GetObject("Excel_AI.Size"), Size)
        Excel_AI.TabIndex = CInt(resources.GetObject("Excel_AI.TabIndex"))
        '
        'GroupBox2
        '
        GroupBox2.Controls.Add(AxSpreadsheet1)
        GroupBox2.ForeColor = CType(resources.GetObject("GroupBox2.ForeColor"), Color)
        GroupBox2.Location = CType(resources.GetObject("GroupBox2.Location"), Point)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = CType(resources.GetObject("GroupBox2.Size"), Size)
        GroupBox2.TabIndex = CInt(resources.GetObject("GroupBox2.TabIndex"))
        GroupBox2.TabStop = CBool(resources.GetObject("GroupBox2.TabStop"))
        GroupBox2.Text = resources.GetString("GroupBox2.Text")
        '
        'AxSpreadsheet1
        '
        AxSpreadsheet1.DataSource = Nothing
        AxSpreadsheet1.Enabled = CBool(resources.GetObject("AxSpreadsheet1.Enabled"))
        AxSpreadsheet1.Location = CType(resources.GetObject("AxSpreadsheet1.Location"), Point)
        AxSpreadsheet1.Name = "AxSpreadsheet1"
        AxSpreadsheet1.OcxState = CType(resources.GetObject("AxSpreadsheet1.OcxState"), AxHost.State)
        AxSpreadsheet1.Size = CType(resources.GetObject("AxSpreadsheet1.Size"), Size)
        AxSpreadsheet1.TabIndex = CInt(resources.GetObject("AxSpreadsheet1.TabIndex"))
        '
        'GradientPanel1
        '
        GradientPanel1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        GradientPanel1.BorderColor = Color.Black
        GradientPanel1.BorderStyle = CType(resources.GetObject("GradientPanel1.BorderStyle"), BorderStyle)
        GradientPanel1.Controls.Add(chk_AI)
        GradientPanel1.Controls.Add(Label131)
        GradientPanel1.Controls.Add(grp_AI)
        GradientPanel1.Controls.Add(btn_Print)
        GradientPanel1.Controls.Add(Button2)
        GradientPanel1.Controls.Add(btn_Reset)
        GradientPanel1.Controls.Add(Button1)
        GradientPanel1.Controls.Add(btn_Export)
        GradientPanel1.Controls.Add(btn_Close)
        GradientPanel1.Controls.Add(Button3)
        GradientPanel1.Controls.Add(GroupBox1)
        GradientPanel1.Controls.Add(btn_LoadData)
        GradientPanel1.Controls.Add(btn_save)
        GradientPanel1.Controls.Add(GroupBox2)
        GradientPanel1.CornerType = CType(resources.GetObject("GradientPanel1.CornerType"), WebControlCS.RegionControl.CornerType)
        GradientPanel1.Dock = CType(resources.GetObject("GradientPanel1.Dock"), DockStyle)
        GradientPanel1.Gradient.End = Color.White
        GradientPanel1.Gradient.Start = Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        GradientPanel1.GradientMode = CType(resources.GetObject("GradientPanel1.GradientMode"), Drawing2D.LinearGradientMode)
        GradientPanel1.Location = CType(resources.GetObject("GradientPanel1.Location"), Point)
        GradientPanel1.Name = "GradientPanel1"
        GradientPanel1.Size = CType(resources.GetObject("GradientPanel1.Size"), Size)
        GradientPanel1.TabIndex = CInt(resources.GetObject("GradientPanel1.TabIndex"))
        '
        'chk_AI
        '
        chk_AI.Checked = CBool(resources.GetObject("chk_AI.Checked"))
        chk_AI.ForeColor = CType(resources.GetObject("chk_AI.ForeColor"), Color)
        chk_AI.Location = CType(resources.GetObject("chk_AI.Location"), Point)
        chk_AI.Name = "chk_AI"
        chk_AI.Size = CType(resources.GetObject("chk_AI.Size"), Size)
        chk_AI.TabIndex = CInt(resources.GetObject("chk_AI.TabIndex"))
        chk_AI.Text = resources.GetString("chk_AI.Text")
        chk_AI.UseVisualStyleBackColor = CBool(resources.GetObject("chk_AI.UseVisualStyleBackColor"))
        '
        'btn_Print
        '
        btn_Print.Image = My.Resources.Resources.Printer
        btn_Print.ImageAlign = CType(resources.GetObject("btn_Print.ImageAlign"), ContentAlignment)
        btn_Print.Location = CType(resources.GetObject("btn_Print.Location"), Point)
        btn_Print.Name = "btn_Print"
        btn_Print.Size = CType(resources.GetObject("btn_Print.Size"), Size)
        btn_Print.TabIndex = CInt(resources.GetObject("btn_Print.TabIndex"))
        btn_Print.Text = resources.GetString("btn_Print.Text")
        btn_Print.UseVisualStyleBackColor = CBool(resources.GetObject("btn_Print.UseVisualStyleBackColor"))
        '
        'btn_Reset
        '
        btn_Reset.Font = New Font(CStr(resources.GetObject("btn_Reset.Font")), CSng(resources.GetObject("btn_Reset.Font1")), CType(resources.GetObject("btn_Reset.Font2"), FontStyle), CType(resources.GetObject("btn_Reset.Font3"), GraphicsUnit), CType(resources.GetObject("btn_Reset.Font4"), Byte))
        btn_Reset.Image = My.Resources.Resources.Import
        btn_Reset.ImageAlign = CType(resources.GetObject("btn_Reset.ImageAlign"), ContentAlignment)
        btn_Reset.Location = CType(resources.GetObject("btn_Reset.Location"), Point)
        btn_Reset.Name = "btn_Reset"
        btn_Reset.Size = CType(resources.GetObject("btn_Reset.Size"), Size)
        btn_Reset.TabIndex = CInt(resources.GetObject("btn_Reset.TabIndex"))
        btn_Reset.Text = resources.GetString("btn_Reset.Text")
        btn_Reset.TextAlign = CType(resources.GetObject("btn_Reset.TextAlign"), ContentAlignment)
        btn_Reset.UseVisualStyleBackColor = CBool(resources.GetObject("btn_Reset.UseVisualStyleBackColor"))
        '
        'btn_Export
        '
        btn_Export.Font = New Font(CStr(resources.GetObject("btn_Export.Font")), CSng(resources.GetObject("btn_Export.Font1")), CType(resources.GetObject("btn_Export.Font2"), FontStyle), CType(resources.GetObject("btn_Export.Font3"), GraphicsUnit), CType(resources.GetObject("btn_Export.Font4"), Byte))
        btn_Export.Image = My.Resources.Resources.export
        btn_Export.ImageAlign = CType(resources.GetObject("btn_Export.ImageAlign"), ContentAlignment)
        btn_Export.Location = CType(resources.GetObject("btn_Export.Location"), Point)
        btn_Export.Name = "btn_Export"
        btn_Export.Size = CType(resources.GetObject("btn_Export.Size"), Size)
        btn_Export.TabIndex = CInt(resources.GetObject("btn_Export.TabIndex"))
        btn_Export.Text = resources.GetString("btn_Export.Text")
        btn_Export.TextAlign = CType(resources.GetObject("btn_Export.TextAlign"), ContentAlignment)
        btn_Export.UseVisualStyleBackColor = CBool(resources.GetObject("btn_Export.UseVisualStyleBackColor"))
        '
        'btn_Close
        '
        btn_Close.Font = New Font(CStr(resources.GetObject("btn_Close.Font")), CSng(resources.GetObject("btn_Close.Font1")), CType(resources.GetObject("btn_Close.Font2"), FontStyle), CType(resources.GetObject("btn_Close.Font3"), GraphicsUnit), CType(resources.GetObject("btn_Close.Font4"), Byte))
        btn_Close.Image = My.Resources.Resources.close_2
        btn_Close.ImageAlign = CType(resources.GetObject("btn_Close.ImageAlign"), ContentAlignment)
        btn_Close.Location = CType(resources.GetObject("btn_Close.Location"), Point)
        btn_Close.Name = "btn_Close"
        btn_Close.Size = CType(resources.GetObject("btn_Close.Size"), Size)
        btn_Close.TabIndex = CInt(resources.GetObject("btn_Close.TabIndex"))
        btn_Close.Text = resources.GetString("btn_Close.Text")
        btn_Close.UseVisualStyleBackColor = CBool(resources.GetObject("btn_Close.UseVisualStyleBackColor"))
        '
        'btn_LoadData
        '
        btn_LoadData.Font = New Font(CStr(resources.GetObject("btn_LoadData.Font")), CSng(resources.GetObject("btn_LoadData.Font1")), CType(resources.GetObject("btn_LoadData.Font2"), FontStyle), CType(resources.GetObject("btn_LoadData.Font3"), GraphicsUnit), CType(resources.GetObject("btn_LoadData.Font4"), Byte))
        btn_LoadData.Image = My.Resources.Resources.Arrow
        btn_LoadData.ImageAlign = CType(resources.GetObject("btn_LoadData.ImageAlign"), ContentAlignment)
        btn_LoadData.Location = CType(resources.GetObject("btn_LoadData.Location"), Point)
        btn_LoadData.Name = "btn_LoadData"
        btn_LoadData.Size = CType(resources.GetObject("btn_LoadData.Size"), Size)
        btn_LoadData.TabIndex = CInt(resources.GetObject("btn_LoadData.TabIndex"))
        btn_LoadData.Text = resources.GetString("btn_LoadData.Text")
        btn_LoadData.TextAlign = CType(resources.GetObject("btn_LoadData.TextAlign"), ContentAlignment)
        btn_LoadData.UseVisualStyleBackColor = CBool(resources.GetObject("btn_LoadData.UseVisualStyleBackColor"))
        btn_LoadData.Visible = CBool(resources.GetObject("btn_LoadData.Visible"))
        '
        'btn_save
        '
        btn_save.Font = New Font(CStr(resources.GetObject("btn_save.Font")), CSng(resources.GetObject("btn_save.Font1")), CType(resources.GetObject("btn_save.Font2"), FontStyle), CType(resources.GetObject("btn_save.Font3"), GraphicsUnit), CType(resources.GetObject("btn_save.Font4"), Byte))
        btn_save.Image = My.Resources.Resources.save
        btn_save.ImageAlign = CType(resources.GetObject("btn_save.ImageAlign"), ContentAlignment)
        btn_save.Location = CType(resources.GetObject("btn_save.Location"), Point)
        btn_save.Name = "btn_save"
        btn_save.Size = CType(resources.GetObject("btn_save.Size"), Size)
        btn_save.TabIndex = CInt(resources.GetObject("btn_save.TabIndex"))
        btn_save.Text = resources.GetString("btn_save.Text")
        btn_save.UseVisualStyleBackColor = CBool(resources.GetObject("btn_save.UseVisualStyleBackColor"))
        '
        'frm_FixedAssetsExcel
        '
        AutoScaleDimensions = CType(resources.GetObject("$this.AutoScaleDimensions"), SizeF)
        AutoScaleMode = CType(resources.GetObject("$this.AutoScaleMode"), AutoScaleMode)
        ClientSize = CType(resources.GetObject("$this.ClientSize"), Size)
        Controls.Add(ExcelObj)
        Controls.Add(GradientPanel1)
        Font = New Font(CStr(resources.GetObject("$this.Font")), CSng(resources.GetObject("$this.Font1")), CType(resources.GetObject("$this.Font2"), FontStyle), CType(resources.GetObject("$this.Font3"), GraphicsUnit), CType(resources.GetObject("$this.Font4"), Byte))
        FormBorderStyle = CType(resources.GetObject("$this.FormBorderStyle"), FormBorderStyle)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MaximizeBox = CBool(resources.GetObject("$this.MaximizeBox"))
        Name = "frm_FixedAssetsExcel"
        Text = resources.GetString("$this.Text")
        CType(ExcelObj, ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        grp_AI.ResumeLayout(False)
        CType(Excel_AI, ISupportInitialize).EndInit()
        GroupBox2.ResumeLayout(False)
        CType(AxSpreadsheet1, ISupportInitialize).EndInit()
        GradientPanel1.ResumeLayout(False)
        GradientPanel1.PerformLayout()
        ResumeLayout(False)

    End Sub
End Class
