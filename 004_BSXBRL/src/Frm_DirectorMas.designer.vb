Partial Class Frm_DirectorMas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_DirectorMas))
        Dim BalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim BalloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim BalloonToolTip5 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btn_verify = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.btn_Auto = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LstDetail = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chk_signedbs = New System.Windows.Forms.CheckBox()
        Me.txt_Passport = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmb_state = New WebControl.WebCombo()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_country = New WebControl.WebCombo()
        Me.txt_Pan = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Gender = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Email = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_Phone = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_AddLine1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_AddLine2 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_PinCode = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_City = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_District = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Din = New Microsoft.Web.WebUtil.WebTextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmb_designation = New WebControl.WebCombo()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.DobPicker = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_LName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_MName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Name = New Microsoft.Web.WebUtil.WebTextBox()
        Me.btnPreeFill = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GradientPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackgroundWorker1
        '
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.GradientPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(4, 8)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(978, 631)
        Me.GradientPanel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(978, 631)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(978, 611)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.btn_Auto)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnSave)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txt_Din)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.btnPreeFill)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(970, 581)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Director Master"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btn_verify
        '
        Me.btn_verify.BackgroundImage = CType(resources.GetObject("btn_verify.Image"), System.Drawing.Image)
        Me.btn_verify.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_verify.Location = New System.Drawing.Point(843, 11)
        Me.btn_verify.Name = "btn_verify"
        Me.btn_verify.Size = New System.Drawing.Size(55, 23)
        Me.btn_verify.TabIndex = 24
        Me.btn_verify.Text = "Verify"
        Me.btn_verify.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(751, 15)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(86, 19)
        Me.CheckBox1.TabIndex = 34
        Me.CheckBox1.Text = "Entry Tally"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btn_Auto
        '
        Me.btn_Auto.BackgroundImage = CType(resources.GetObject("btn_Auto.Image"), System.Drawing.Image)
        Me.btn_Auto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Auto.Location = New System.Drawing.Point(658, 37)
        Me.btn_Auto.Name = "btn_Auto"
        Me.btn_Auto.Size = New System.Drawing.Size(98, 23)
        Me.btn_Auto.TabIndex = 33
        Me.btn_Auto.Text = "Auto Check"
        Me.btn_Auto.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(397, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(11, 15)
        Me.Label23.TabIndex = 30
        Me.Label23.Text = ":"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(509, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(11, 15)
        Me.Label21.TabIndex = 28
        Me.Label21.Text = "/"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(590, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(11, 15)
        Me.Label20.TabIndex = 27
        Me.Label20.Tag = "Mandatory"
        Me.Label20.Text = "/"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LstDetail)
        Me.GroupBox4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 353)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(964, 201)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "List of Directors"
        '
        'LstDetail
        '
        Me.LstDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader5, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader15, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader16, Me.ColumnHeader17})
        Me.LstDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstDetail.FullRowSelect = True
        Me.LstDetail.Location = New System.Drawing.Point(0, 15)
        Me.LstDetail.Name = "LstDetail"
        Me.LstDetail.Size = New System.Drawing.Size(964, 186)
        Me.LstDetail.TabIndex = 0
        Me.LstDetail.UseCompatibleStateImageBehavior = False
        Me.LstDetail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Sr-No"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "DIN"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Title"
        Me.ColumnHeader1.Width = 45
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "First Name"
        Me.ColumnHeader2.Width = 127
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Middle Name"
        Me.ColumnHeader3.Width = 105
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Last Name"
        Me.ColumnHeader4.Width = 92
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "DOB"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Address"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "City"
        Me.ColumnHeader9.Width = 87
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "District"
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "State"
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Country"
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Pincode"
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Gender"
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Mobile"
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Email"
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Designation"
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Image = My.Resources.close_2
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(779, 558)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(99, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.BackgroundImage = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Image = My.Resources.save1
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(20, 558)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(103, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chk_signedbs)
        Me.GroupBox1.Controls.Add(Me.txt_Passport)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(2, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(191, 308)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Documents"
        Me.GroupBox1.Visible = False
        '
        'chk_signedbs
        '
        Me.chk_signedbs.AutoSize = True
        Me.chk_signedbs.Location = New System.Drawing.Point(3, 175)
        Me.chk_signedbs.Name = "chk_signedbs"
        Me.chk_signedbs.Size = New System.Drawing.Size(107, 122)
        Me.chk_signedbs.TabIndex = 4
        Me.chk_signedbs.Text = "Balance Sheet Signed"
        Me.chk_signedbs.UseVisualStyleBackColor = True
        '
        'txt_Passport
        '
        Me.txt_Passport.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Passport.Backcolor = System.Drawing.Color.White
        Me.txt_Passport.Backcolor1 = System.Drawing.Color.White
        Me.txt_Passport.ConnectToListView = False
        Me.txt_Passport.CustomInputTypeString = Nothing
        Me.txt_Passport.EnterColor = System.Drawing.Color.White
        Me.txt_Passport.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Passport.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Passport.ForeColor = System.Drawing.Color.Black
        Me.txt_Passport.HelpString = ""
        Me.txt_Passport.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Passport.IsValidated = False
        Me.txt_Passport.LeaveColor = System.Drawing.Color.White
        Me.txt_Passport.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Passport.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Passport.ListView = Nothing
        Me.txt_Passport.Location = New System.Drawing.Point(89, 18)
        Me.txt_Passport.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_Passport.MandatoryField = False
        Me.txt_Passport.Max = CType(0, Long)
        Me.txt_Passport.Min = CType(0, Long)
        Me.txt_Passport.Name = "txt_Passport"
        Me.txt_Passport.OnEnterBackMoveFocus = False
        Me.txt_Passport.OnLeftRightMoveFocus = False
        Me.txt_Passport.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Passport.RegularExpression = Nothing
        Me.txt_Passport.RegularExpressionErrorMessage = Nothing
        Me.txt_Passport.SearchColumnIndex = 0
        Me.txt_Passport.ShowHelp = False
        Me.txt_Passport.ShowMessage = False
        Me.txt_Passport.Size = New System.Drawing.Size(96, 13)
        Me.txt_Passport.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(15, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 15)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Passport No :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmb_state)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.cmb_country)
        Me.GroupBox2.Controls.Add(Me.txt_Pan)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cmb_Gender)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txt_Email)
        Me.GroupBox2.Controls.Add(Me.txt_Phone)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txt_AddLine1)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txt_AddLine2)
        Me.GroupBox2.Controls.Add(Me.txt_PinCode)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_City)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_District)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(199, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(768, 308)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Address"
        '
        'cmb_state
        '
        Me.cmb_state.BackColor = System.Drawing.Color.White
        BalloonToolTip2.BackColor = CType(0, Long)
        BalloonToolTip2.Centered = False
        BalloonToolTip2.DelayTime = 500
        BalloonToolTip2.ForeColor = CType(0, Long)
        BalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        BalloonToolTip2.PopupOnDemand = False
        BalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        BalloonToolTip2.TipFont = Nothing
        BalloonToolTip2.TipText = Nothing
        BalloonToolTip2.Title = Nothing
        BalloonToolTip2.VisibleTime = 5000
        Me.cmb_state.BaloonToolTip = BalloonToolTip2
        Me.cmb_state.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_state.EnterColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmb_state.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_state.ForeColor = System.Drawing.Color.Black
        Me.cmb_state.FormattingEnabled = True
        Me.cmb_state.LeaveColor = System.Drawing.Color.White
        Me.cmb_state.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_state.Location = New System.Drawing.Point(502, 111)
        Me.cmb_state.Name = "cmb_state"
        Me.cmb_state.OnLeftRightMoveFocus = False
        Me.cmb_state.Size = New System.Drawing.Size(99, 15)
        Me.cmb_state.TabIndex = 8
        Me.cmb_state.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(329, 113)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 15)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "First Name"
        '
        'cmb_country
        '
        Me.cmb_country.BackColor = System.Drawing.Color.White
        BalloonToolTip3.BackColor = CType(0, Long)
        BalloonToolTip3.Centered = False
        BalloonToolTip3.DelayTime = 500
        BalloonToolTip3.ForeColor = CType(0, Long)
        BalloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        BalloonToolTip3.PopupOnDemand = False
        BalloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        BalloonToolTip3.TipFont = Nothing
        BalloonToolTip3.TipText = Nothing
        BalloonToolTip3.Title = Nothing
        BalloonToolTip3.VisibleTime = 5000
        Me.cmb_country.BaloonToolTip = BalloonToolTip3
        Me.cmb_country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_country.EnterColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmb_country.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_country.ForeColor = System.Drawing.Color.Black
        Me.cmb_country.FormattingEnabled = True
        Me.cmb_country.LeaveColor = System.Drawing.Color.White
        Me.cmb_country.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_country.Location = New System.Drawing.Point(502, 88)
        Me.cmb_country.Name = "cmb_country"
        Me.cmb_country.OnLeftRightMoveFocus = False
        Me.cmb_country.Size = New System.Drawing.Size(214, 15)
        Me.cmb_country.TabIndex = 6
        Me.cmb_country.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'txt_Pan
        '
        Me.txt_Pan.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Pan.Backcolor = System.Drawing.Color.White
        Me.txt_Pan.Backcolor1 = System.Drawing.Color.White
        Me.txt_Pan.ConnectToListView = False
        Me.txt_Pan.CustomInputTypeString = Nothing
        Me.txt_Pan.EnterColor = System.Drawing.Color.White
        Me.txt_Pan.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Pan.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Pan.ForeColor = System.Drawing.Color.Black
        Me.txt_Pan.HelpString = ""
        Me.txt_Pan.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Pan.IsValidated = False
        Me.txt_Pan.LeaveColor = System.Drawing.Color.White
        Me.txt_Pan.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Pan.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Pan.ListView = Nothing
        Me.txt_Pan.Location = New System.Drawing.Point(89, 134)
        Me.txt_Pan.MandatoryColor = System.Drawing.Color.Empty
        Me.txt_Pan.MandatoryField = False
        Me.txt_Pan.Max = CType(0, Long)
        Me.txt_Pan.Min = CType(0, Long)
        Me.txt_Pan.Name = "txt_Pan"
        Me.txt_Pan.OnEnterBackMoveFocus = False
        Me.txt_Pan.OnLeftRightMoveFocus = False
        Me.txt_Pan.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Pan.RegularExpression = Nothing
        Me.txt_Pan.RegularExpressionErrorMessage = Nothing
        Me.txt_Pan.SearchColumnIndex = 0
        Me.txt_Pan.ShowHelp = False
        Me.txt_Pan.ShowMessage = False
        Me.txt_Pan.Size = New System.Drawing.Size(186, 13)
        Me.txt_Pan.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Mobile"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(47, 157)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 15)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Email :"
        '
        'cmb_Gender
        '
        Me.cmb_Gender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gender.FormattingEnabled = True
        Me.cmb_Gender.Items.AddRange(New Object() {"", "Male", "Female"})
        Me.cmb_Gender.Location = New System.Drawing.Point(89, 20)
        Me.cmb_Gender.Name = "cmb_Gender"
        Me.cmb_Gender.Size = New System.Drawing.Size(96, 15)
        Me.cmb_Gender.TabIndex = 22
        Me.cmb_Gender.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(50, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 16)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Last Name"
        Me.Label9.Visible = False
        '
        'txt_Email
        '
        Me.txt_Email.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Email.Backcolor = System.Drawing.Color.White
        Me.txt_Email.Backcolor1 = System.Drawing.Color.White
        Me.txt_Email.ConnectToListView = False
        Me.txt_Email.CustomInputTypeString = Nothing
        Me.txt_Email.EnterColor = System.Drawing.Color.White
        Me.txt_Email.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Email.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Email.ForeColor = System.Drawing.Color.Black
        Me.txt_Email.HelpString = ""
        Me.txt_Email.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Email.IsValidated = False
        Me.txt_Email.LeaveColor = System.Drawing.Color.White
        Me.txt_Email.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Email.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Email.ListView = Nothing
        Me.txt_Email.Location = New System.Drawing.Point(89, 157)
        Me.txt_Email.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_Email.MandatoryField = False
        Me.txt_Email.Max = CType(0, Long)
        Me.txt_Email.Min = CType(0, Long)
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.OnEnterBackMoveFocus = False
        Me.txt_Email.OnLeftRightMoveFocus = False
        Me.txt_Email.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Email.RegularExpression = Nothing
        Me.txt_Email.RegularExpressionErrorMessage = Nothing
        Me.txt_Email.SearchColumnIndex = 0
        Me.txt_Email.ShowHelp = False
        Me.txt_Email.ShowMessage = False
        Me.txt_Email.Size = New System.Drawing.Size(168, 13)
        Me.txt_Email.TabIndex = 21
        '
        'txt_Phone
        '
        Me.txt_Phone.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Phone.Backcolor = System.Drawing.Color.White
        Me.txt_Phone.Backcolor1 = System.Drawing.Color.White
        Me.txt_Phone.ConnectToListView = False
        Me.txt_Phone.CustomInputTypeString = Nothing
        Me.txt_Phone.EnterColor = System.Drawing.Color.White
        Me.txt_Phone.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Phone.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Phone.ForeColor = System.Drawing.Color.Black
        Me.txt_Phone.HelpString = ""
        Me.txt_Phone.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Phone.IsValidated = False
        Me.txt_Phone.LeaveColor = System.Drawing.Color.White
        Me.txt_Phone.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Phone.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Phone.ListView = Nothing
        Me.txt_Phone.Location = New System.Drawing.Point(89, 179)
        Me.txt_Phone.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_Phone.MandatoryField = False
        Me.txt_Phone.Max = CType(0, Long)
        Me.txt_Phone.MaxLength = 10
        Me.txt_Phone.Min = CType(0, Long)
        Me.txt_Phone.Name = "txt_Phone"
        Me.txt_Phone.OnEnterBackMoveFocus = False
        Me.txt_Phone.OnLeftRightMoveFocus = False
        Me.txt_Phone.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Phone.RegularExpression = Nothing
        Me.txt_Phone.RegularExpressionErrorMessage = Nothing
        Me.txt_Phone.SearchColumnIndex = 0
        Me.txt_Phone.ShowHelp = False
        Me.txt_Phone.ShowMessage = False
        Me.txt_Phone.Size = New System.Drawing.Size(96, 13)
        Me.txt_Phone.TabIndex = 20
        Me.txt_Phone.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 15)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Mobile Number :"
        '
        'txt_AddLine1
        '
        Me.txt_AddLine1.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_AddLine1.Backcolor = System.Drawing.Color.White
        Me.txt_AddLine1.Backcolor1 = System.Drawing.Color.White
        Me.txt_AddLine1.ConnectToListView = False
        Me.txt_AddLine1.CustomInputTypeString = Nothing
        Me.txt_AddLine1.EnterColor = System.Drawing.Color.White
        Me.txt_AddLine1.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_AddLine1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.ForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.HelpString = ""
        Me.txt_AddLine1.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_AddLine1.IsValidated = False
        Me.txt_AddLine1.LeaveColor = System.Drawing.Color.White
        Me.txt_AddLine1.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_AddLine1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AddLine1.ListView = Nothing
        Me.txt_AddLine1.Location = New System.Drawing.Point(358, 20)
        Me.txt_AddLine1.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_AddLine1.MandatoryField = False
        Me.txt_AddLine1.Max = CType(0, Long)
        Me.txt_AddLine1.Min = CType(0, Long)
        Me.txt_AddLine1.Name = "txt_AddLine1"
        Me.txt_AddLine1.OnEnterBackMoveFocus = False
        Me.txt_AddLine1.OnLeftRightMoveFocus = False
        Me.txt_AddLine1.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_AddLine1.RegularExpression = Nothing
        Me.txt_AddLine1.RegularExpressionErrorMessage = Nothing
        Me.txt_AddLine1.SearchColumnIndex = 0
        Me.txt_AddLine1.ShowHelp = False
        Me.txt_AddLine1.ShowMessage = False
        Me.txt_AddLine1.Size = New System.Drawing.Size(358, 13)
        Me.txt_AddLine1.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(313, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 15)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Add 1 :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(722, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 15)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Country"
        '
        'txt_AddLine2
        '
        Me.txt_AddLine2.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_AddLine2.Backcolor = System.Drawing.Color.White
        Me.txt_AddLine2.Backcolor1 = System.Drawing.Color.White
        Me.txt_AddLine2.ConnectToListView = False
        Me.txt_AddLine2.CustomInputTypeString = Nothing
        Me.txt_AddLine2.EnterColor = System.Drawing.Color.White
        Me.txt_AddLine2.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_AddLine2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.ForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.HelpString = ""
        Me.txt_AddLine2.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_AddLine2.IsValidated = False
        Me.txt_AddLine2.LeaveColor = System.Drawing.Color.White
        Me.txt_AddLine2.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_AddLine2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AddLine2.ListView = Nothing
        Me.txt_AddLine2.Location = New System.Drawing.Point(358, 42)
        Me.txt_AddLine2.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_AddLine2.MandatoryField = False
        Me.txt_AddLine2.Max = CType(0, Long)
        Me.txt_AddLine2.Min = CType(0, Long)
        Me.txt_AddLine2.Name = "txt_AddLine2"
        Me.txt_AddLine2.OnEnterBackMoveFocus = False
        Me.txt_AddLine2.OnLeftRightMoveFocus = False
        Me.txt_AddLine2.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_AddLine2.RegularExpression = Nothing
        Me.txt_AddLine2.RegularExpressionErrorMessage = Nothing
        Me.txt_AddLine2.SearchColumnIndex = 0
        Me.txt_AddLine2.ShowHelp = False
        Me.txt_AddLine2.ShowMessage = False
        Me.txt_AddLine2.Size = New System.Drawing.Size(358, 13)
        Me.txt_AddLine2.TabIndex = 16
        '
        'txt_PinCode
        '
        Me.txt_PinCode.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_PinCode.Backcolor = System.Drawing.Color.White
        Me.txt_PinCode.Backcolor1 = System.Drawing.Color.White
        Me.txt_PinCode.ConnectToListView = False
        Me.txt_PinCode.CustomInputTypeString = Nothing
        Me.txt_PinCode.EnterColor = System.Drawing.Color.White
        Me.txt_PinCode.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_PinCode.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.ForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.HelpString = ""
        Me.txt_PinCode.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_PinCode.IsValidated = False
        Me.txt_PinCode.LeaveColor = System.Drawing.Color.White
        Me.txt_PinCode.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_PinCode.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PinCode.ListView = Nothing
        Me.txt_PinCode.Location = New System.Drawing.Point(89, 111)
        Me.txt_PinCode.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_PinCode.MandatoryField = False
        Me.txt_PinCode.Max = CType(0, Long)
        Me.txt_PinCode.MaxLength = 6
        Me.txt_PinCode.Min = CType(0, Long)
        Me.txt_PinCode.Name = "txt_PinCode"
        Me.txt_PinCode.OnEnterBackMoveFocus = False
        Me.txt_PinCode.OnLeftRightMoveFocus = False
        Me.txt_PinCode.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_PinCode.RegularExpression = Nothing
        Me.txt_PinCode.RegularExpressionErrorMessage = Nothing
        Me.txt_PinCode.SearchColumnIndex = 0
        Me.txt_PinCode.ShowHelp = False
        Me.txt_PinCode.ShowMessage = False
        Me.txt_PinCode.Size = New System.Drawing.Size(96, 13)
        Me.txt_PinCode.TabIndex = 13
        Me.txt_PinCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(197, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 15)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "City"
        '
        'txt_City
        '
        Me.txt_City.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_City.Backcolor = System.Drawing.Color.White
        Me.txt_City.Backcolor1 = System.Drawing.Color.White
        Me.txt_City.ConnectToListView = False
        Me.txt_City.CustomInputTypeString = Nothing
        Me.txt_City.EnterColor = System.Drawing.Color.White
        Me.txt_City.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_City.EnterForeColor = System.Drawing.Color.Black
        Me.txt_City.ForeColor = System.Drawing.Color.Black
        Me.txt_City.HelpString = ""
        Me.txt_City.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_City.IsValidated = False
        Me.txt_City.LeaveColor = System.Drawing.Color.White
        Me.txt_City.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_City.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_City.ListView = Nothing
        Me.txt_City.Location = New System.Drawing.Point(232, 134)
        Me.txt_City.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_City.MandatoryField = False
        Me.txt_City.Max = CType(0, Long)
        Me.txt_City.Min = CType(0, Long)
        Me.txt_City.Name = "txt_City"
        Me.txt_City.OnEnterBackMoveFocus = False
        Me.txt_City.OnLeftRightMoveFocus = False
        Me.txt_City.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_City.RegularExpression = Nothing
        Me.txt_City.RegularExpressionErrorMessage = Nothing
        Me.txt_City.SearchColumnIndex = 0
        Me.txt_City.ShowHelp = False
        Me.txt_City.ShowMessage = False
        Me.txt_City.Size = New System.Drawing.Size(143, 13)
        Me.txt_City.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(426, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 15)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "District"
        '
        'txt_District
        '
        Me.txt_District.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_District.Backcolor = System.Drawing.Color.White
        Me.txt_District.Backcolor1 = System.Drawing.Color.White
        Me.txt_District.ConnectToListView = False
        Me.txt_District.CustomInputTypeString = Nothing
        Me.txt_District.EnterColor = System.Drawing.Color.White
        Me.txt_District.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_District.EnterForeColor = System.Drawing.Color.Black
        Me.txt_District.ForeColor = System.Drawing.Color.Black
        Me.txt_District.HelpString = ""
        Me.txt_District.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_District.IsValidated = False
        Me.txt_District.LeaveColor = System.Drawing.Color.White
        Me.txt_District.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_District.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_District.ListView = Nothing
        Me.txt_District.Location = New System.Drawing.Point(478, 134)
        Me.txt_District.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_District.MandatoryField = False
        Me.txt_District.Max = CType(0, Long)
        Me.txt_District.Min = CType(0, Long)
        Me.txt_District.Name = "txt_District"
        Me.txt_District.OnEnterBackMoveFocus = False
        Me.txt_District.OnLeftRightMoveFocus = False
        Me.txt_District.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_District.RegularExpression = Nothing
        Me.txt_District.RegularExpressionErrorMessage = Nothing
        Me.txt_District.SearchColumnIndex = 0
        Me.txt_District.ShowHelp = False
        Me.txt_District.ShowMessage = False
        Me.txt_District.Size = New System.Drawing.Size(227, 13)
        Me.txt_District.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Pincode  :   "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "State"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(492, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(25, 15)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "DIN"
        '
        'txt_Din
        '
        Me.txt_Din.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Din.Backcolor = System.Drawing.Color.White
        Me.txt_Din.Backcolor1 = System.Drawing.Color.White
        Me.txt_Din.ConnectToListView = False
        Me.txt_Din.CustomInputTypeString = Nothing
        Me.txt_Din.EnterColor = System.Drawing.Color.White
        Me.txt_Din.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Din.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Din.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Din.ForeColor = System.Drawing.Color.Black
        Me.txt_Din.HelpString = ""
        Me.txt_Din.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Din.IsValidated = False
        Me.txt_Din.LeaveColor = System.Drawing.Color.White
        Me.txt_Din.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Din.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Din.ListView = Nothing
        Me.txt_Din.Location = New System.Drawing.Point(533, 12)
        Me.txt_Din.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_Din.MandatoryField = False
        Me.txt_Din.Max = CType(0, Long)
        Me.txt_Din.Min = CType(0, Long)
        Me.txt_Din.Name = "txt_Din"
        Me.txt_Din.OnEnterBackMoveFocus = False
        Me.txt_Din.OnLeftRightMoveFocus = False
        Me.txt_Din.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Din.RegularExpression = Nothing
        Me.txt_Din.RegularExpressionErrorMessage = Nothing
        Me.txt_Din.SearchColumnIndex = 0
        Me.txt_Din.ShowHelp = False
        Me.txt_Din.ShowMessage = False
        Me.txt_Din.Size = New System.Drawing.Size(53, 13)
        Me.txt_Din.TabIndex = 26
        Me.txt_Din.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btn_verify)
        Me.GroupBox3.Controls.Add(Me.cmb_designation)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.DobPicker)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txt_LName)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txt_MName)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txt_Name)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(905, 41)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Director's Detail"
        '
        'cmb_designation
        '
        Me.cmb_designation.BackColor = System.Drawing.Color.White
        BalloonToolTip5.BackColor = CType(0, Long)
        BalloonToolTip5.Centered = False
        BalloonToolTip5.DelayTime = 500
        BalloonToolTip5.ForeColor = CType(0, Long)
        BalloonToolTip5.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        BalloonToolTip5.PopupOnDemand = False
        BalloonToolTip5.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        BalloonToolTip5.TipFont = Nothing
        BalloonToolTip5.TipText = Nothing
        BalloonToolTip5.Title = Nothing
        BalloonToolTip5.VisibleTime = 5000
        Me.cmb_designation.BaloonToolTip = BalloonToolTip5
        Me.cmb_designation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_designation.EnterColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmb_designation.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_designation.ForeColor = System.Drawing.Color.Black
        Me.cmb_designation.FormattingEnabled = True
        Me.cmb_designation.LeaveColor = System.Drawing.Color.White
        Me.cmb_designation.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_designation.Location = New System.Drawing.Point(732, 14)
        Me.cmb_designation.Name = "cmb_designation"
        Me.cmb_designation.OnLeftRightMoveFocus = False
        Me.cmb_designation.Size = New System.Drawing.Size(100, 15)
        Me.cmb_designation.TabIndex = 23
        Me.cmb_designation.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(674, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(14, 15)
        Me.Label26.TabIndex = 28
        Me.Label26.Text = ":"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(861, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(14, 15)
        Me.Label24.TabIndex = 26
        Me.Label24.Text = ":"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(397, 17)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(14, 15)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = ":"
        '
        'DobPicker
        '
        Me.DobPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DobPicker.Location = New System.Drawing.Point(434, 16)
        Me.DobPicker.Name = "Dtp_Dob"
        Me.DobPicker.Size = New System.Drawing.Size(62, 10)
        Me.DobPicker.TabIndex = 22
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(289, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(14, 15)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "DOB"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(181, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 15)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Middle Name"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(74, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 15)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = ":"
        '
        'txt_LName
        '
        Me.txt_LName.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_LName.Backcolor = System.Drawing.Color.White
        Me.txt_LName.Backcolor1 = System.Drawing.Color.White
        Me.txt_LName.ConnectToListView = False
        Me.txt_LName.CustomInputTypeString = Nothing
        Me.txt_LName.EnterColor = System.Drawing.Color.White
        Me.txt_LName.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_LName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_LName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LName.ForeColor = System.Drawing.Color.Black
        Me.txt_LName.HelpString = ""
        Me.txt_LName.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_LName.IsValidated = False
        Me.txt_LName.LeaveColor = System.Drawing.Color.White
        Me.txt_LName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_LName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_LName.ListView = Nothing
        Me.txt_LName.Location = New System.Drawing.Point(592, 17)
        Me.txt_LName.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_LName.MandatoryField = False
        Me.txt_LName.Max = CType(0, Long)
        Me.txt_LName.Min = CType(0, Long)
        Me.txt_LName.Name = "txt_LName"
        Me.txt_LName.OnEnterBackMoveFocus = False
        Me.txt_LName.OnLeftRightMoveFocus = False
        Me.txt_LName.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_LName.RegularExpression = Nothing
        Me.txt_LName.RegularExpressionErrorMessage = Nothing
        Me.txt_LName.SearchColumnIndex = 0
        Me.txt_LName.ShowHelp = False
        Me.txt_LName.ShowMessage = False
        Me.txt_LName.Size = New System.Drawing.Size(70, 13)
        Me.txt_LName.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(502, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 15)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Last Name "
        '
        'txt_MName
        '
        Me.txt_MName.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_MName.Backcolor = System.Drawing.Color.White
        Me.txt_MName.Backcolor1 = System.Drawing.Color.White
        Me.txt_MName.ConnectToListView = False
        Me.txt_MName.CustomInputTypeString = Nothing
        Me.txt_MName.EnterColor = System.Drawing.Color.White
        Me.txt_MName.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_MName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_MName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_MName.ForeColor = System.Drawing.Color.Black
        Me.txt_MName.HelpString = ""
        Me.txt_MName.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_MName.IsValidated = False
        Me.txt_MName.LeaveColor = System.Drawing.Color.White
        Me.txt_MName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_MName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_MName.ListView = Nothing
        Me.txt_MName.Location = New System.Drawing.Point(310, 16)
        Me.txt_MName.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_MName.MandatoryField = False
        Me.txt_MName.Max = CType(0, Long)
        Me.txt_MName.Min = CType(0, Long)
        Me.txt_MName.Name = "txt_MName"
        Me.txt_MName.OnEnterBackMoveFocus = False
        Me.txt_MName.OnLeftRightMoveFocus = False
        Me.txt_MName.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_MName.RegularExpression = Nothing
        Me.txt_MName.RegularExpressionErrorMessage = Nothing
        Me.txt_MName.SearchColumnIndex = 0
        Me.txt_MName.ShowHelp = False
        Me.txt_MName.ShowMessage = False
        Me.txt_MName.Size = New System.Drawing.Size(70, 13)
        Me.txt_MName.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(202, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 15)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Middle Name "
        '
        'txt_Name
        '
        Me.txt_Name.AutoFormat = CType(0, Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Name.Backcolor = System.Drawing.Color.White
        Me.txt_Name.Backcolor1 = System.Drawing.Color.White
        Me.txt_Name.ConnectToListView = False
        Me.txt_Name.CustomInputTypeString = Nothing
        Me.txt_Name.EnterColor = System.Drawing.Color.White
        Me.txt_Name.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Name.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Name.ForeColor = System.Drawing.Color.Black
        Me.txt_Name.HelpString = ""
        Me.txt_Name.InputType = CType(0, Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Name.IsValidated = False
        Me.txt_Name.LeaveColor = System.Drawing.Color.White
        Me.txt_Name.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Name.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Name.ListView = Nothing
        Me.txt_Name.Location = New System.Drawing.Point(96, 16)
        Me.txt_Name.MandatoryColor = System.Drawing.Color.RoyalBlue
        Me.txt_Name.MandatoryField = False
        Me.txt_Name.Max = CType(0, Long)
        Me.txt_Name.Min = CType(0, Long)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.OnEnterBackMoveFocus = False
        Me.txt_Name.OnLeftRightMoveFocus = False
        Me.txt_Name.Precision = CType(0, Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Name.RegularExpression = Nothing
        Me.txt_Name.RegularExpressionErrorMessage = Nothing
        Me.txt_Name.SearchColumnIndex = 0
        Me.txt_Name.ShowHelp = False
        Me.txt_Name.ShowMessage = False
        Me.txt_Name.Size = New System.Drawing.Size(85, 13)
        Me.txt_Name.TabIndex = 0
        '
        'btnPreeFill
        '
        Me.btnPreeFill.BackgroundImage = CType(resources.GetObject("btnPreeFill.Image"), System.Drawing.Image)
        Me.btnPreeFill.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreeFill.Location = New System.Drawing.Point(437, 353)
        Me.btnPreeFill.Name = "btnPreeFill"
        Me.btnPreeFill.Size = New System.Drawing.Size(39, 23)
        Me.btnPreeFill.TabIndex = 3
        Me.btnPreeFill.Text = "..."
        Me.btnPreeFill.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 612)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(972, 19)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "DIRECTOR DETAILS"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_DirectorMas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(986, 647)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Frm_DirectorMas"
        Me.Text = "DIRECTOR DETAILS"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GradientPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
