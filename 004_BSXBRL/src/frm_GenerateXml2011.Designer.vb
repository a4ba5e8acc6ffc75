Imports System.Data.OleDb
Imports Ionic.Zip
Imports Microsoft.Win32
Partial Class frm_GenerateXml2011
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_GenerateXml2011))
        Dim w As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.YearOfOperationCheck = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.txt_Srn1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dte_PMeetng = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dte_PEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dte_PStart = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dte_OEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dte_OStart = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_period = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dte_CClosureEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.dte_CClosureStart = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dte_CEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dte_CStart = New System.Windows.Forms.DateTimePicker()
        Me.dte_CMeetng = New System.Windows.Forms.DateTimePicker()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CalendarTree = New AdvancedDataGridView.TreeGridView()
        Me.Column1 = New AdvancedDataGridView.TreeGridColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._components)
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.btn_Search = New System.Windows.Forms.Button()
        Me.WebTextBox1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.bgw_FillTree = New System.ComponentModel.BackgroundWorker()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.CalendarTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.YearOfOperationCheck)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Splitter1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1018, 543)
        Me.SplitContainer1.SplitterDistance = 433
        Me.SplitContainer1.TabIndex = 0
        '
        'YearOfOperationCheck
        '
        Me.YearOfOperationCheck.AutoSize = True
        Me.YearOfOperationCheck.Location = New System.Drawing.Point(2, 329)
        Me.YearOfOperationCheck.Name = "Chk_YrOfOp"
        Me.YearOfOperationCheck.Size = New System.Drawing.Size(340, 18)
        Me.YearOfOperationCheck.TabIndex = 5
        Me.YearOfOperationCheck.Text = "YEARS OF OPERATION"
        Me.YearOfOperationCheck.UseVisualStyleBackColor = True
        Me.YearOfOperationCheck.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox1)
        Me.GroupBox5.Controls.Add(Me.txt_Srn1)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Location = New System.Drawing.Point(1, 2)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(410, 66)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Enter Mca Identification No."
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(278, 19)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(60, 18)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Find Srn"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'txt_Srn1
        '
        Me.txt_Srn1.AutoFormat = CType(6, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Srn1.BackColor = System.Drawing.SystemColors.ControlText
        Me.txt_Srn1.Backcolor1 = System.Drawing.SystemColors.ControlText
        Me.txt_Srn1.ConnectToListView = False
        Me.txt_Srn1.CustomInputTypeString = Nothing
        Me.txt_Srn1.Enabled = False
        Me.txt_Srn1.EnterColor = System.Drawing.SystemColors.ControlText
        Me.txt_Srn1.EnterFocusColor = System.Drawing.Color.BurlyWood
        Me.txt_Srn1.EnterForeColor = System.Drawing.SystemColors.Window
        Me.txt_Srn1.ForeColor = System.Drawing.SystemColors.Window
        Me.txt_Srn1.HelpString = ""
        Me.txt_Srn1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_Srn1.IsValidated = False
        Me.txt_Srn1.LeaveColor = System.Drawing.SystemColors.ControlText
        Me.txt_Srn1.LeaveFocusColor = System.Drawing.SystemColors.ControlText
        Me.txt_Srn1.LeaveForeColor = System.Drawing.SystemColors.Window
        Me.txt_Srn1.ListView = Nothing
        Me.txt_Srn1.Location = New System.Drawing.Point(8, 34)
        Me.txt_Srn1.MandatoryColor = System.Drawing.Color.Lime
        Me.txt_Srn1.MandatoryField = False
        Me.txt_Srn1.Max = Nothing
        Me.txt_Srn1.MaxLength = 15
        Me.txt_Srn1.Min = Nothing
        Me.txt_Srn1.Name = "txt_Srn1"
        Me.txt_Srn1.OnEnterBackMoveFocus = False
        Me.txt_Srn1.OnLeftRightMoveFocus = False
        Me.txt_Srn1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.DOUBLE_ENTRY_13_2
        Me.txt_Srn1.RegularExpression = Nothing
        Me.txt_Srn1.RegularExpressionErrorMessage = Nothing
        Me.txt_Srn1.SearchColumnIndex = 0
        Me.txt_Srn1.ShowHelp = False
        Me.txt_Srn1.ShowMessage = False
        Me.txt_Srn1.Size = New System.Drawing.Size(264, 20)
        Me.txt_Srn1.TabIndex = 0
        Me.txt_Srn1.Tag = "2015010488 (S27)"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(103, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "4. Form filing status"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.dte_PMeetng)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.dte_PEnd)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.dte_PStart)
        Me.GroupBox3.Location = New System.Drawing.Point(1, 75)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(410, 79)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Enter General Body Meeting Details"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "a. Date of meeting"
        '
        'dte_PMeetng
        '
        Me.dte_PMeetng.Checked = False
        Me.dte_PMeetng.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_PMeetng.Location = New System.Drawing.Point(223, 13)
        Me.dte_PMeetng.Name = "dte_PMeetng"
        Me.dte_PMeetng.ShowCheckBox = True
        Me.dte_PMeetng.Size = New System.Drawing.Size(162, 20)
        Me.dte_PMeetng.TabIndex = 1
        Me.dte_PMeetng.Tag = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "c. Financial year ending dt"
        '
        'dte_PEnd
        '
        Me.dte_PEnd.Checked = False
        Me.dte_PEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_PEnd.Location = New System.Drawing.Point(223, 51)
        Me.dte_PEnd.Name = "dte_PEnd"
        Me.dte_PEnd.ShowCheckBox = True
        Me.dte_PEnd.Size = New System.Drawing.Size(162, 20)
        Me.dte_PEnd.TabIndex = 5
        Me.dte_PEnd.Tag = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(128, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "b. Financial year starting dt"
        '
        'dte_PStart
        '
        Me.dte_PStart.Checked = False
        Me.dte_PStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_PStart.Location = New System.Drawing.Point(223, 33)
        Me.dte_PStart.Name = "dte_PStart"
        Me.dte_PStart.ShowCheckBox = True
        Me.dte_PStart.Size = New System.Drawing.Size(162, 20)
        Me.dte_PStart.TabIndex = 3
        Me.dte_PStart.Tag = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.dte_OEnd)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.dte_OStart)
        Me.GroupBox4.Location = New System.Drawing.Point(1, 355)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(409, 90)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Year of operations"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "c. Financial year ending dt"
        '
        'dte_OEnd
        '
        Me.dte_OEnd.Checked = False
        Me.dte_OEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_OEnd.Location = New System.Drawing.Point(225, 57)
        Me.dte_OEnd.Name = "dte_OEnd"
        Me.dte_OEnd.ShowCheckBox = True
        Me.dte_OEnd.Size = New System.Drawing.Size(159, 20)
        Me.dte_OEnd.TabIndex = 5
        Me.dte_OEnd.Tag = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 59)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(125, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "b. Financial year starting dt"
        '
        'dte_OStart
        '
        Me.dte_OStart.Checked = False
        Me.dte_OStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_OStart.Location = New System.Drawing.Point(225, 37)
        Me.dte_OStart.Name = "dte_OStart"
        Me.dte_OStart.ShowCheckBox = True
        Me.dte_OStart.Size = New System.Drawing.Size(159, 20)
        Me.dte_OStart.TabIndex = 3
        Me.dte_OStart.Tag = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_period)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.dte_CClosureEnd)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.dte_CClosureStart)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.dte_CEnd)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.dte_CStart)
        Me.GroupBox2.Controls.Add(Me.dte_CMeetng)
        Me.GroupBox2.Location = New System.Drawing.Point(1, 154)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(411, 173)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Enter Current management indiv and Financial year"
        '
        'txt_period
        '
        Me.txt_period.AutoFormat = CType(6, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_period.BackColor = System.Drawing.SystemColors.ControlText
        Me.txt_period.Backcolor1 = System.Drawing.SystemColors.ControlText
        Me.txt_period.ConnectToListView = False
        Me.txt_period.CustomInputTypeString = Nothing
        Me.txt_period.EnterColor = System.Drawing.SystemColors.ControlText
        Me.txt_period.EnterFocusColor = System.Drawing.Color.BurlyWood
        Me.txt_period.EnterForeColor = System.Drawing.SystemColors.Window
        Me.txt_period.ForeColor = System.Drawing.SystemColors.Window
        Me.txt_period.HelpString = ""
        Me.txt_period.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_period.IsValidated = False
        Me.txt_period.LeaveColor = System.Drawing.SystemColors.ControlText
        Me.txt_period.LeaveFocusColor = System.Drawing.SystemColors.ControlText
        Me.txt_period.LeaveForeColor = System.Drawing.SystemColors.Window
        Me.txt_period.ListView = Nothing
        Me.txt_period.Location = New System.Drawing.Point(226, 147)
        Me.txt_period.MandatoryColor = System.Drawing.Color.Lime
        Me.txt_period.MandatoryField = False
        Me.txt_period.Max = Nothing
        Me.txt_period.MaxLength = 30
        Me.txt_period.Min = Nothing
        Me.txt_period.Name = "txt_period"
        Me.txt_period.OnEnterBackMoveFocus = False
        Me.txt_period.OnLeftRightMoveFocus = False
        Me.txt_period.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.DOUBLE_ENTRY_13_2
        Me.txt_period.RegularExpression = Nothing
        Me.txt_period.RegularExpressionErrorMessage = Nothing
        Me.txt_period.SearchColumnIndex = 0
        Me.txt_period.ShowHelp = False
        Me.txt_period.ShowMessage = False
        Me.txt_period.Size = New System.Drawing.Size(158, 18)
        Me.txt_period.TabIndex = 11
        Me.txt_period.Tag = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "h. Period string"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "c. Financial year ending dt"
        '
        'dte_CClosureEnd
        '
        Me.dte_CClosureEnd.Checked = False
        Me.dte_CClosureEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CClosureEnd.Location = New System.Drawing.Point(226, 92)
        Me.dte_CClosureEnd.Name = "dte_CClosureEnd"
        Me.dte_CClosureEnd.ShowCheckBox = True
        Me.dte_CClosureEnd.Size = New System.Drawing.Size(159, 20)
        Me.dte_CClosureEnd.TabIndex = 7
        Me.dte_CClosureEnd.Tag = ""
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(113, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "b. Financial year starting dt"
        '
        'dte_CClosureStart
        '
        Me.dte_CClosureStart.Checked = False
        Me.dte_CClosureStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CClosureStart.Location = New System.Drawing.Point(226, 73)
        Me.dte_CClosureStart.Name = "dte_CClosureStart"
        Me.dte_CClosureStart.ShowCheckBox = True
        Me.dte_CClosureStart.Size = New System.Drawing.Size(159, 20)
        Me.dte_CClosureStart.TabIndex = 5
        Me.dte_CClosureStart.Tag = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "c. Financial year ending dt"
        '
        'dte_CEnd
        '
        Me.dte_CEnd.Checked = False
        Me.dte_CEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CEnd.Location = New System.Drawing.Point(226, 132)
        Me.dte_CEnd.Name = "dte_CEnd"
        Me.dte_CEnd.ShowCheckBox = True
        Me.dte_CEnd.Size = New System.Drawing.Size(157, 20)
        Me.dte_CEnd.TabIndex = 9
        Me.dte_CEnd.Tag = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Mangal", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "f. Closure ending date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "b. Financial year starting dt"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "a. Date of meeting"
        '
        'dte_CStart
        '
        Me.dte_CStart.Checked = False
        Me.dte_CStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CStart.Location = New System.Drawing.Point(226, 52)
        Me.dte_CStart.Name = "dte_CStart"
        Me.dte_CStart.ShowCheckBox = True
        Me.dte_CStart.Size = New System.Drawing.Size(159, 20)
        Me.dte_CStart.TabIndex = 3
        Me.dte_CStart.Tag = ""
        '
        'dte_CMeetng
        '
        Me.dte_CMeetng.Checked = False
        Me.dte_CMeetng.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dte_CMeetng.Location = New System.Drawing.Point(226, 14)
        Me.dte_CMeetng.Name = "dte_CMeetng"
        Me.dte_CMeetng.ShowCheckBox = True
        Me.dte_CMeetng.Size = New System.Drawing.Size(159, 20)
        Me.dte_CMeetng.TabIndex = 1
        Me.dte_CMeetng.Tag = ""
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CalendarTree, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(576, 540)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'CalendarTree
        '
        Me.CalendarTree.AllowUserToAddRows = False
        Me.CalendarTree.AllowUserToDeleteRows = False
        Me.CalendarTree.ChangeEscape = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Mangal", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CalendarTree.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CalendarTree.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.CalendarTree.DataColumns = Nothing
        Me.CalendarTree.DataColumnsTable = Nothing
        Me.CalendarTree.DataConnection = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Mangal", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Teal
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CalendarTree.DefaultCellStyle = DataGridViewCellStyle2
        Me.CalendarTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CalendarTree.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystrokeOrF2
        Me.CalendarTree.ImageList = Me.ImageList1
        Me.CalendarTree.Location = New System.Drawing.Point(0, 0)
        Me.CalendarTree.Name = "Trv_cal"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Mangal", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CalendarTree.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.CalendarTree.Size = New System.Drawing.Size(576, 439)
        Me.CalendarTree.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.DefaultNodeImage = Nothing
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 780
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 150
        '
        'Column3
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column3.HeaderText = "Enter Current management indiv and Financial year"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 300
        '
        'Column4
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column4.HeaderText = "Enter General Body Meeting Details"
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 200
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 400
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 439)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.WebCombo1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.btn_Search)
        Me.SplitContainer2.Panel2.Controls.Add(Me.WebTextBox1)
        Me.SplitContainer2.Size = New System.Drawing.Size(576, 45)
        Me.SplitContainer2.SplitterDistance = 251
        Me.SplitContainer2.TabIndex = 1
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.SystemColors.ControlText
        w.BackColor = CType(0, Long)
        w.Centered = False
        w.DelayTime = 500
        w.ForeColor = CType(0, Long)
        w.Icon = CType(0, Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        w.PopupOnDemand = False
        w.Style = CType(0, Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        w.TipFont = Nothing
        w.TipText = Nothing
        w.Title = Nothing
        w.VisibleTime = 2000
        Me.WebCombo1.BaloonToolTip = w
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.Enabled = False
        Me.WebCombo1.EnterColor = System.Drawing.Color.BurlyWood
        Me.WebCombo1.EnterForeColor = System.Drawing.SystemColors.Window
        Me.WebCombo1.ForeColor = System.Drawing.SystemColors.Window
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.Items.AddRange(New Object() {"1", "Y", "N"})
        Me.WebCombo1.LeaveColor = System.Drawing.SystemColors.ControlText
        Me.WebCombo1.LeaveForeColor = System.Drawing.SystemColors.Window
        Me.WebCombo1.Location = New System.Drawing.Point(2, 2)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(246, 21)
        Me.WebCombo1.TabIndex = 3
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.WebCombo
        '
        'btn_Search
        '
        Me.btn_Search.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Btn3
        Me.btn_Search.Font = New System.Drawing.Font("Mangal", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Search.Location = New System.Drawing.Point(249, 2)
        Me.btn_Search.Name = "btn_Search"
        Me.btn_Search.Size = New System.Drawing.Size(75, 30)
        Me.btn_Search.TabIndex = 4
        Me.btn_Search.Text = "Button10"
        Me.btn_Search.UseVisualStyleBackColor = False
        '
        'WebTextBox1
        '
        Me.WebTextBox1.AutoFormat = CType(6, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.WebTextBox1.BackColor = System.Drawing.SystemColors.ControlText
        Me.WebTextBox1.Backcolor1 = System.Drawing.SystemColors.ControlText
        Me.WebTextBox1.ConnectToListView = False
        Me.WebTextBox1.CustomInputTypeString = Nothing
        Me.WebTextBox1.EnterColor = System.Drawing.SystemColors.ControlText
        Me.WebTextBox1.EnterFocusColor = System.Drawing.Color.BurlyWood
        Me.WebTextBox1.EnterForeColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.ForeColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.HelpString = ""
        Me.WebTextBox1.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.WebTextBox1.IsValidated = False
        Me.WebTextBox1.LeaveColor = System.Drawing.SystemColors.ControlText
        Me.WebTextBox1.LeaveFocusColor = System.Drawing.SystemColors.ControlText
        Me.WebTextBox1.LeaveForeColor = System.Drawing.SystemColors.Window
        Me.WebTextBox1.ListView = Nothing
        Me.WebTextBox1.Location = New System.Drawing.Point(2, 4)
        Me.WebTextBox1.MandatoryColor = System.Drawing.Color.Lime
        Me.WebTextBox1.MandatoryField = False
        Me.WebTextBox1.Max = Nothing
        Me.WebTextBox1.Min = Nothing
        Me.WebTextBox1.Name = "WebTextBox1"
        Me.WebTextBox1.OnEnterBackMoveFocus = False
        Me.WebTextBox1.OnLeftRightMoveFocus = False
        Me.WebTextBox1.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.DOUBLE_ENTRY_13_2
        Me.WebTextBox1.RegularExpression = Nothing
        Me.WebTextBox1.RegularExpressionErrorMessage = Nothing
        Me.WebTextBox1.SearchColumnIndex = 0
        Me.WebTextBox1.ShowHelp = False
        Me.WebTextBox1.ShowMessage = False
        Me.WebTextBox1.Size = New System.Drawing.Size(234, 20)
        Me.WebTextBox1.TabIndex = 3
        Me.WebTextBox1.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 484)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(574, 53)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Mangal", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Button2.Location = New System.Drawing.Point(496, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(70, 33)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "cancel"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Mangal", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = Global.BSXBRL.My.Resources.Resources.NewDoc
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(412, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(83, 33)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Ok"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 540)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.SkyBlue
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.SplitContainer1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.AllCorners
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.SystemColors.Control
        Me.GradientPanel1.Gradient.Start = System.Drawing.SystemColors.Control
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(1018, 543)
        Me.GradientPanel1.TabIndex = 14
        '
        'frm_GenerateXml2011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 543)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Name = "frm_GenerateXml2011"
        Me.Text = "Gen_Frm_11_saved"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.CalendarTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
