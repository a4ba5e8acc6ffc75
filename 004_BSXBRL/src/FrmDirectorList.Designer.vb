<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDirectorList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDirectorList))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GrpBoxMca = New System.Windows.Forms.GroupBox()
        Me.txt_mcapassword = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_McaUserid = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btn_mcasave = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.chkaddress = New System.Windows.Forms.CheckBox()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_CIN = New System.Windows.Forms.TextBox()
        Me.btn_Verify = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gdv_DirList = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.Column4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Address = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DateofAppointmnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WhetherDSCRegistere = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExpirDateofDSC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GradientPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GrpBoxMca.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gdv_DirList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.White
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.Panel1)
        Me.GradientPanel1.Controls.Add(Me.GroupBox2)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.ALL
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.SystemColors.Window
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.SteelBlue
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(916, 714)
        Me.GradientPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.GrpBoxMca)
        Me.Panel1.Controls.Add(Me.btn_Close)
        Me.Panel1.Controls.Add(Me.chkaddress)
        Me.Panel1.Controls.Add(Me.btn_Save)
        Me.Panel1.Location = New System.Drawing.Point(17, 631)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(881, 63)
        Me.Panel1.TabIndex = 6
        '
        'GrpBoxMca
        '
        Me.GrpBoxMca.Controls.Add(Me.txt_mcapassword)
        Me.GrpBoxMca.Controls.Add(Me.txt_McaUserid)
        Me.GrpBoxMca.Controls.Add(Me.Label44)
        Me.GrpBoxMca.Controls.Add(Me.Label45)
        Me.GrpBoxMca.Controls.Add(Me.btn_mcasave)
        Me.GrpBoxMca.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpBoxMca.Location = New System.Drawing.Point(4, 4)
        Me.GrpBoxMca.Margin = New System.Windows.Forms.Padding(4)
        Me.GrpBoxMca.Name = "GrpBoxMca"
        Me.GrpBoxMca.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GrpBoxMca.Size = New System.Drawing.Size(584, 57)
        Me.GrpBoxMca.TabIndex = 9
        Me.GrpBoxMca.TabStop = False
        Me.GrpBoxMca.Text = "MCA Credential"
        Me.GrpBoxMca.Visible = False
        '
        'txt_mcapassword
        '
        Me.txt_mcapassword.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.PASSWORD
        Me.txt_mcapassword.Backcolor = System.Drawing.SystemColors.Window
        Me.txt_mcapassword.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_mcapassword.ConnectToListView = False
        Me.txt_mcapassword.CustomInputTypeString = Nothing
        Me.txt_mcapassword.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_mcapassword.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_mcapassword.EnterForeColor = System.Drawing.Color.Black
        Me.txt_mcapassword.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_mcapassword.ForeColor = System.Drawing.Color.Black
        Me.txt_mcapassword.HelpString = ""
        Me.txt_mcapassword.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AlphaNumeric
        Me.txt_mcapassword.IsValidated = False
        Me.txt_mcapassword.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_mcapassword.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_mcapassword.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_mcapassword.ListView = Nothing
        Me.txt_mcapassword.Location = New System.Drawing.Point(234, 20)
        Me.txt_mcapassword.MandatoryColor = System.Drawing.Color.LavenderBlush
        Me.txt_mcapassword.MandatoryField = False
        Me.txt_mcapassword.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_mcapassword.Max = Double.MaxValue
        Me.txt_mcapassword.Min = Double.MinValue
        Me.txt_mcapassword.Name = "txt_mcapassword"
        Me.txt_mcapassword.OnEnterBackMoveFocus = False
        Me.txt_mcapassword.OnLeftRightMoveFocus = False
        Me.txt_mcapassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_mcapassword.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_mcapassword.RegularExpression = Nothing
        Me.txt_mcapassword.RegularExpressionErrorMessage = Nothing
        Me.txt_mcapassword.SearchColumnIndex = 0
        Me.txt_mcapassword.ShowHelp = False
        Me.txt_mcapassword.ShowMessage = False
        Me.txt_mcapassword.Size = New System.Drawing.Size(156, 23)
        Me.txt_mcapassword.TabIndex = 4
        '
        'txt_McaUserid
        '
        Me.txt_McaUserid.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_McaUserid.Backcolor = System.Drawing.SystemColors.Window
        Me.txt_McaUserid.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_McaUserid.ConnectToListView = False
        Me.txt_McaUserid.CustomInputTypeString = Nothing
        Me.txt_McaUserid.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_McaUserid.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_McaUserid.EnterForeColor = System.Drawing.Color.Black
        Me.txt_McaUserid.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_McaUserid.ForeColor = System.Drawing.Color.Black
        Me.txt_McaUserid.HelpString = ""
        Me.txt_McaUserid.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AlphaNumeric
        Me.txt_McaUserid.IsValidated = False
        Me.txt_McaUserid.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_McaUserid.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_McaUserid.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_McaUserid.ListView = Nothing
        Me.txt_McaUserid.Location = New System.Drawing.Point(41, 20)
        Me.txt_McaUserid.MandatoryColor = System.Drawing.Color.LavenderBlush
        Me.txt_McaUserid.MandatoryField = False
        Me.txt_McaUserid.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_McaUserid.Max = Double.MaxValue
        Me.txt_McaUserid.Min = Double.MinValue
        Me.txt_McaUserid.Name = "txt_McaUserid"
        Me.txt_McaUserid.OnEnterBackMoveFocus = False
        Me.txt_McaUserid.OnLeftRightMoveFocus = False
        Me.txt_McaUserid.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_McaUserid.RegularExpression = Nothing
        Me.txt_McaUserid.RegularExpressionErrorMessage = Nothing
        Me.txt_McaUserid.SearchColumnIndex = 0
        Me.txt_McaUserid.ShowHelp = False
        Me.txt_McaUserid.ShowMessage = False
        Me.txt_McaUserid.Size = New System.Drawing.Size(156, 23)
        Me.txt_McaUserid.TabIndex = 3
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(45, 18)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(69, 26)
        Me.Label44.TabIndex = 1
        Me.Label44.Text = "User Id"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(238, 18)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(69, 26)
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "Password"
        '
        'btn_mcasave
        '
        Me.btn_mcasave.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_mcasave.BackColor = System.Drawing.Color.Transparent
        Me.btn_mcasave.BackgroundImage = CType(resources.GetObject("btn_mcasave.Image"), System.Drawing.Image)
        Me.btn_mcasave.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_mcasave.Image = ImageResources.save
        Me.btn_mcasave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_mcasave.Location = New System.Drawing.Point(413, 17)
        Me.btn_mcasave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_mcasave.Name = "btn_mcasave"
        Me.btn_mcasave.Size = New System.Drawing.Size(96, 26)
        Me.btn_mcasave.TabIndex = 5
        Me.btn_mcasave.Text = "&Save"
        Me.btn_mcasave.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Close.BackColor = System.Drawing.Color.Transparent
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Image = ImageResources.close_1
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(630, 18)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(106, 23)
        Me.btn_Close.TabIndex = 4
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'chkaddress
        '
        Me.chkaddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkaddress.AutoSize = True
        Me.chkaddress.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkaddress.Location = New System.Drawing.Point(2, 20)
        Me.chkaddress.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkaddress.Name = "chkaddress"
        Me.chkaddress.Size = New System.Drawing.Size(171, 19)
        Me.chkaddress.TabIndex = 0
        Me.chkaddress.Text = "Address Change required"
        Me.chkaddress.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Save.BackColor = System.Drawing.Color.Transparent
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Image = ImageResources.save
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(463, 17)
        Me.btn_Save.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(106, 26)
        Me.btn_Save.TabIndex = 2
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txt_CIN)
        Me.GroupBox2.Controls.Add(Me.btn_Verify)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 13)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(881, 48)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(61, 17)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(149, 23)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "CIN/LLPIN"
        '
        'txt_CIN
        '
        Me.txt_CIN.Location = New System.Drawing.Point(219, 14)
        Me.txt_CIN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt_CIN.Name = "txt_CIN"
        Me.txt_CIN.Size = New System.Drawing.Size(617, 23)
        Me.txt_CIN.TabIndex = 1
        '
        'btn_Verify
        '
        Me.btn_Verify.BackgroundImage = CType(resources.GetObject("btn_Verify.Image"), System.Drawing.Image)
        Me.btn_Verify.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Verify.Location = New System.Drawing.Point(842, 14)
        Me.btn_Verify.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_Verify.Name = "btn_Verify"
        Me.btn_Verify.Size = New System.Drawing.Size(27, 23)
        Me.btn_Verify.TabIndex = 2
        Me.btn_Verify.Text = "..."
        Me.btn_Verify.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.gdv_DirList)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 71)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(881, 554)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'gdv_DirList
        '
        Me.gdv_DirList.AllowUserToAddRows = False
        Me.gdv_DirList.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.gdv_DirList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gdv_DirList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gdv_DirList.BackgroundColor = System.Drawing.Color.White
        Me.gdv_DirList.ChangeEscape = True
        Me.gdv_DirList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gdv_DirList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.gdv_DirList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gdv_DirList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column1, Me.Column2, Me.Address, Me.Column3, Me.DateofAppointmnt, Me.WhetherDSCRegistere, Me.ExpirDateofDSC})
        Me.gdv_DirList.DataColumns = Nothing
        Me.gdv_DirList.DataColumnsTable = Nothing
        Me.gdv_DirList.DataConnection = Nothing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gdv_DirList.DefaultCellStyle = DataGridViewCellStyle3
        Me.gdv_DirList.Location = New System.Drawing.Point(17, 21)
        Me.gdv_DirList.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gdv_DirList.Name = "gdv_DirList"
        Me.gdv_DirList.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.NullValue = Nothing
        Me.gdv_DirList.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.gdv_DirList.Size = New System.Drawing.Size(863, 515)
        Me.gdv_DirList.TabIndex = 1
        '
        'Column4
        '
        Me.Column4.HeaderText = "Select"
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column4.Width = 50
        '
        'Column1
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column1.HeaderText = "DIN/PAN"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 120
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column2.HeaderText = "Name of Director"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Address
        '
        Me.Address.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Address.HeaderText = "Address"
        Me.Address.Name = "Address"
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column3.HeaderText = "Designation"
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DateofAppointmnt
        '
        Me.DateofAppointmnt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DateofAppointmnt.HeaderText = "Date of Appointment/Change of Designation/Deemed to be Appointed as Director"
        Me.DateofAppointmnt.Name = "DateofAppointmnt"
        Me.DateofAppointmnt.Visible = False
        '
        'WhetherDSCRegistere
        '
        Me.WhetherDSCRegistere.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.WhetherDSCRegistere.HeaderText = "Company_STATE"
        Me.WhetherDSCRegistere.Name = "WhetherDSCRegistere"
        Me.WhetherDSCRegistere.Visible = False
        '
        'ExpirDateofDSC
        '
        Me.ExpirDateofDSC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ExpirDateofDSC.HeaderText = "Company_Country"
        Me.ExpirDateofDSC.Name = "ExpirDateofDSC"
        Me.ExpirDateofDSC.Visible = False
        '
        'FrmDirectorList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(916, 714)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "FrmDirectorList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Directors List"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GradientPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GrpBoxMca.ResumeLayout(False)
        Me.GrpBoxMca.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.gdv_DirList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Verify As System.Windows.Forms.Button
    Friend WithEvents txt_CIN As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents gdv_DirList As GenericDataGridView.GenericDataGridView
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Address As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DateofAppointmnt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WhetherDSCRegistere As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExpirDateofDSC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkaddress As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_mcasave As System.Windows.Forms.Button
    Friend WithEvents GrpBoxMca As System.Windows.Forms.GroupBox
    Friend WithEvents txt_mcapassword As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_McaUserid As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
End Class
