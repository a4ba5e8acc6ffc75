<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Registration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_CdKey1 As WebTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_RegKey As WebTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_ActKey3 As WebTextBox
    Friend WithEvents txt_ActKey2 As WebTextBox
    Friend WithEvents txt_ActKey1 As WebTextBox
    Friend WithEvents btn_ok As WebButton
    Friend WithEvents btn_Cancel As WebButton
    Friend WithEvents grp_main As System.Windows.Forms.GroupBox
    Friend WithEvents txt_CdKey3 As WebTextBox
    Friend WithEvents txt_CdKey2 As WebTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbl_main As WebLabel3D
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Registration))
        Dim CBalloonToolTip1 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip2 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip3 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip4 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip5 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip6 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip7 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip8 As CBalloonToolTip = New CBalloonToolTip()
        Me.grp_main = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_getactivation = New WebButton()
        Me.txt_NoOfUser = New WebTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Cancel = New WebButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_ok = New WebButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_ActKey3 = New WebTextBox()
        Me.txt_ActKey2 = New WebTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_ActKey1 = New WebTextBox()
        Me.txt_RegKey = New WebTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_CdKey3 = New WebTextBox()
        Me.txt_CdKey2 = New WebTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_CdKey1 = New WebTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_main = New WebLabel3D()
        Me.grp_main.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_main
        '
        Me.grp_main.BackColor = System.Drawing.Color.Transparent
        Me.grp_main.Controls.Add(Me.Label11)
        Me.grp_main.Controls.Add(Me.Label10)
        Me.grp_main.Controls.Add(Me.Label7)
        Me.grp_main.Controls.Add(Me.Label8)
        Me.grp_main.Controls.Add(Me.Label9)
        Me.grp_main.Controls.Add(Me.btn_getactivation)
        Me.grp_main.Controls.Add(Me.txt_NoOfUser)
        Me.grp_main.Controls.Add(Me.Label6)
        Me.grp_main.Controls.Add(Me.btn_Cancel)
        Me.grp_main.Controls.Add(Me.Label5)
        Me.grp_main.Controls.Add(Me.btn_ok)
        Me.grp_main.Controls.Add(Me.Label4)
        Me.grp_main.Controls.Add(Me.txt_ActKey3)
        Me.grp_main.Controls.Add(Me.txt_ActKey2)
        Me.grp_main.Controls.Add(Me.Label3)
        Me.grp_main.Controls.Add(Me.txt_ActKey1)
        Me.grp_main.Controls.Add(Me.txt_RegKey)
        Me.grp_main.Controls.Add(Me.Label2)
        Me.grp_main.Controls.Add(Me.txt_CdKey3)
        Me.grp_main.Controls.Add(Me.txt_CdKey2)
        Me.grp_main.Controls.Add(Me.Label1)
        Me.grp_main.Controls.Add(Me.txt_CdKey1)
        Me.grp_main.Controls.Add(Me.Label24)
        Me.grp_main.Controls.Add(Me.Label23)
        Me.grp_main.Location = New System.Drawing.Point(4, 5)
        Me.grp_main.Name = "grp_main"
        Me.grp_main.Size = New System.Drawing.Size(793, 442)
        Me.grp_main.TabIndex = 269
        Me.grp_main.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(168, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 25)
        Me.Label11.TabIndex = 498
        Me.Label11.Tag = "NoTheme"
        Me.Label11.Text = "*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(12, 8)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(267, 44)
        Me.Label10.TabIndex = 497
        Me.Label10.Tag = "NoTheme"
        Me.Label10.Text = "Registration"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(1, 378)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(791, 22)
        Me.Label7.TabIndex = 496
        Me.Label7.Text = "1 Example Street, Sample Building, Example City-000000"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(255, 341)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(277, 22)
        Me.Label8.TabIndex = 495
        Me.Label8.Text = "Example Software Limited"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(69, 410)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(658, 22)
        Me.Label9.TabIndex = 494
        Me.Label9.Text = "Contact : 000-00000000 (30 - Lines). Email : contact@vendor.example"
        '
        'btn_getactivation
        '
        Me.btn_getactivation.BackgroundImage = CType(resources.GetObject("btn_getactivation.BackgroundImage"), System.Drawing.Image)
        Me.btn_getactivation.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_getactivation.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn_getactivation.Location = New System.Drawing.Point(202, 272)
        Me.btn_getactivation.Name = "btn_getactivation"
        Me.btn_getactivation.Size = New System.Drawing.Size(226, 44)
        Me.btn_getactivation.TabIndex = 413
        Me.btn_getactivation.Text = "Get Activation Key"
        '
        'txt_NoOfUser
        '
        Me.txt_NoOfUser.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = True
        CBalloonToolTip1.DelayTime = 4000
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip1.TipText = "Total number of computers for which licence has been purchased."
        CBalloonToolTip1.Title = "Total number of computers for which licence has been purchased."
        CBalloonToolTip1.VisibleTime = 4000
        Me.txt_NoOfUser.BaloonToolTip = CBalloonToolTip1
        Me.txt_NoOfUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_NoOfUser.Centered = True
        Me.txt_NoOfUser.DecimalPlace = 2
        Me.txt_NoOfUser.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_NoOfUser.EnterForeColor = System.Drawing.Color.Black
        Me.txt_NoOfUser.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NoOfUser.ForeColor = System.Drawing.Color.Black
        Me.txt_NoOfUser.LeaveColor = System.Drawing.Color.White
        Me.txt_NoOfUser.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_NoOfUser.ListView = Nothing
        Me.txt_NoOfUser.Location = New System.Drawing.Point(202, 197)
        Me.txt_NoOfUser.Max = 1000.0R
        Me.txt_NoOfUser.MaxLength = 5
        Me.txt_NoOfUser.Min = 1.0R
        Me.txt_NoOfUser.Name = "txt_NoOfUser"
        Me.txt_NoOfUser.NumericOnly = True
        Me.txt_NoOfUser.SearchColumnIndex = 0
        Me.txt_NoOfUser.SelectedOnEnter = False
        Me.txt_NoOfUser.Size = New System.Drawing.Size(179, 29)
        Me.txt_NoOfUser.TabIndex = 315
        Me.txt_NoOfUser.Text = "1"
        Me.txt_NoOfUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_NoOfUser.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_NoOfUser.ToolTipDelayTime = CType(4000, Long)
        Me.txt_NoOfUser.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_NoOfUser.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_NoOfUser.ToolTipText = "Total number of computers for which licence has been purchased."
        Me.txt_NoOfUser.ToolTipVisibleTime = CType(4000, Long)
        Me.txt_NoOfUser.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(168, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 25)
        Me.Label6.TabIndex = 316
        Me.Label6.Tag = "NoTheme"
        Me.Label6.Text = "*"
        Me.Label6.Visible = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackgroundImage = CType(resources.GetObject("btn_Cancel.BackgroundImage"), System.Drawing.Image)
        Me.btn_Cancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn_Cancel.Location = New System.Drawing.Point(626, 272)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(139, 44)
        Me.btn_Cancel.TabIndex = 271
        Me.btn_Cancel.Text = "&Cancel"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(12, 241)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(650, 20)
        Me.Label5.TabIndex = 314
        Me.Label5.Tag = "NoTheme"
        Me.Label5.Text = "(Total number of computers for which licence has been purchased)"
        Me.Label5.Visible = False
        '
        'btn_ok
        '
        Me.btn_ok.BackgroundImage = CType(resources.GetObject("btn_ok.BackgroundImage"), System.Drawing.Image)
        Me.btn_ok.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ok.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btn_ok.Location = New System.Drawing.Point(456, 272)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(139, 44)
        Me.btn_ok.TabIndex = 270
        Me.btn_ok.Text = "&OK"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(12, 201)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 20)
        Me.Label4.TabIndex = 313
        Me.Label4.Tag = "NoTheme"
        Me.Label4.Text = "No. of Clients"
        Me.Label4.Visible = False
        '
        'txt_ActKey3
        '
        Me.txt_ActKey3.BackColor = System.Drawing.Color.White
        CBalloonToolTip2.BackColor = CType(0, Long)
        CBalloonToolTip2.Centered = True
        CBalloonToolTip2.DelayTime = 4000
        CBalloonToolTip2.ForeColor = CType(0, Long)
        CBalloonToolTip2.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip2.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 4000
        Me.txt_ActKey3.BaloonToolTip = CBalloonToolTip2
        Me.txt_ActKey3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ActKey3.Centered = True
        Me.txt_ActKey3.DecimalPlace = 2
        Me.txt_ActKey3.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_ActKey3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ActKey3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ActKey3.ForeColor = System.Drawing.Color.Black
        Me.txt_ActKey3.LeaveColor = System.Drawing.Color.White
        Me.txt_ActKey3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ActKey3.ListView = Nothing
        Me.txt_ActKey3.Location = New System.Drawing.Point(586, 150)
        Me.txt_ActKey3.Max = 999999999999.0R
        Me.txt_ActKey3.MaxLength = 6
        Me.txt_ActKey3.Min = -999999999999.0R
        Me.txt_ActKey3.Name = "txt_ActKey3"
        Me.txt_ActKey3.SearchColumnIndex = 0
        Me.txt_ActKey3.SelectedOnEnter = False
        Me.txt_ActKey3.Size = New System.Drawing.Size(179, 29)
        Me.txt_ActKey3.StringFormat = WebString.StringCase.UpperCase
        Me.txt_ActKey3.TabIndex = 278
        Me.txt_ActKey3.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ActKey3.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ActKey3.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ActKey3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ActKey3.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_ActKey2
        '
        Me.txt_ActKey2.BackColor = System.Drawing.Color.White
        CBalloonToolTip3.BackColor = CType(0, Long)
        CBalloonToolTip3.Centered = True
        CBalloonToolTip3.DelayTime = 4000
        CBalloonToolTip3.ForeColor = CType(0, Long)
        CBalloonToolTip3.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip3.PopupOnDemand = False
        CBalloonToolTip3.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip3.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip3.TipText = Nothing
        CBalloonToolTip3.Title = Nothing
        CBalloonToolTip3.VisibleTime = 4000
        Me.txt_ActKey2.BaloonToolTip = CBalloonToolTip3
        Me.txt_ActKey2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ActKey2.Centered = True
        Me.txt_ActKey2.DecimalPlace = 2
        Me.txt_ActKey2.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_ActKey2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ActKey2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ActKey2.ForeColor = System.Drawing.Color.Black
        Me.txt_ActKey2.LeaveColor = System.Drawing.Color.White
        Me.txt_ActKey2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ActKey2.ListView = Nothing
        Me.txt_ActKey2.Location = New System.Drawing.Point(395, 150)
        Me.txt_ActKey2.Max = 999999999999.0R
        Me.txt_ActKey2.MaxLength = 6
        Me.txt_ActKey2.Min = -999999999999.0R
        Me.txt_ActKey2.Name = "txt_ActKey2"
        Me.txt_ActKey2.SearchColumnIndex = 0
        Me.txt_ActKey2.SelectedOnEnter = False
        Me.txt_ActKey2.Size = New System.Drawing.Size(173, 29)
        Me.txt_ActKey2.StringFormat = WebString.StringCase.UpperCase
        Me.txt_ActKey2.TabIndex = 277
        Me.txt_ActKey2.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ActKey2.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ActKey2.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ActKey2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ActKey2.ToolTipVisibleTime = CType(4000, Long)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 20)
        Me.Label3.TabIndex = 276
        Me.Label3.Tag = "NoTheme"
        Me.Label3.Text = "Activation Key"
        '
        'txt_ActKey1
        '
        Me.txt_ActKey1.BackColor = System.Drawing.Color.White
        CBalloonToolTip4.BackColor = CType(0, Long)
        CBalloonToolTip4.Centered = True
        CBalloonToolTip4.DelayTime = 4000
        CBalloonToolTip4.ForeColor = CType(0, Long)
        CBalloonToolTip4.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip4.PopupOnDemand = False
        CBalloonToolTip4.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip4.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip4.TipText = Nothing
        CBalloonToolTip4.Title = Nothing
        CBalloonToolTip4.VisibleTime = 4000
        Me.txt_ActKey1.BaloonToolTip = CBalloonToolTip4
        Me.txt_ActKey1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ActKey1.Centered = True
        Me.txt_ActKey1.DecimalPlace = 2
        Me.txt_ActKey1.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_ActKey1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ActKey1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ActKey1.ForeColor = System.Drawing.Color.Black
        Me.txt_ActKey1.LeaveColor = System.Drawing.Color.White
        Me.txt_ActKey1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ActKey1.ListView = Nothing
        Me.txt_ActKey1.Location = New System.Drawing.Point(202, 150)
        Me.txt_ActKey1.Max = 999999999999.0R
        Me.txt_ActKey1.MaxLength = 6
        Me.txt_ActKey1.Min = -999999999999.0R
        Me.txt_ActKey1.Name = "txt_ActKey1"
        Me.txt_ActKey1.SearchColumnIndex = 0
        Me.txt_ActKey1.SelectedOnEnter = False
        Me.txt_ActKey1.Size = New System.Drawing.Size(179, 29)
        Me.txt_ActKey1.StringFormat = WebString.StringCase.UpperCase
        Me.txt_ActKey1.TabIndex = 275
        Me.txt_ActKey1.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ActKey1.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ActKey1.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ActKey1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ActKey1.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_RegKey
        '
        Me.txt_RegKey.BackColor = System.Drawing.Color.White
        CBalloonToolTip5.BackColor = CType(0, Long)
        CBalloonToolTip5.Centered = True
        CBalloonToolTip5.DelayTime = 4000
        CBalloonToolTip5.ForeColor = CType(0, Long)
        CBalloonToolTip5.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip5.PopupOnDemand = False
        CBalloonToolTip5.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip5.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip5.TipText = Nothing
        CBalloonToolTip5.Title = Nothing
        CBalloonToolTip5.VisibleTime = 4000
        Me.txt_RegKey.BaloonToolTip = CBalloonToolTip5
        Me.txt_RegKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_RegKey.Centered = True
        Me.txt_RegKey.DecimalPlace = 2
        Me.txt_RegKey.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_RegKey.EnterForeColor = System.Drawing.Color.Black
        Me.txt_RegKey.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RegKey.ForeColor = System.Drawing.Color.Black
        Me.txt_RegKey.LeaveColor = System.Drawing.Color.White
        Me.txt_RegKey.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_RegKey.ListView = Nothing
        Me.txt_RegKey.Location = New System.Drawing.Point(202, 107)
        Me.txt_RegKey.Max = 999999999999.0R
        Me.txt_RegKey.MaxLength = 500
        Me.txt_RegKey.Min = -999999999999.0R
        Me.txt_RegKey.Name = "txt_RegKey"
        Me.txt_RegKey.ReadOnly = True
        Me.txt_RegKey.SearchColumnIndex = 0
        Me.txt_RegKey.SelectedOnEnter = False
        Me.txt_RegKey.Size = New System.Drawing.Size(563, 29)
        Me.txt_RegKey.TabIndex = 274
        Me.txt_RegKey.Tag = "NoTheme"
        Me.txt_RegKey.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_RegKey.ToolTipDelayTime = CType(4000, Long)
        Me.txt_RegKey.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_RegKey.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_RegKey.ToolTipVisibleTime = CType(4000, Long)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 20)
        Me.Label2.TabIndex = 273
        Me.Label2.Tag = "NoTheme"
        Me.Label2.Text = "Registration Id"
        '
        'txt_CdKey3
        '
        Me.txt_CdKey3.BackColor = System.Drawing.Color.White
        CBalloonToolTip6.BackColor = CType(0, Long)
        CBalloonToolTip6.Centered = True
        CBalloonToolTip6.DelayTime = 4000
        CBalloonToolTip6.ForeColor = CType(0, Long)
        CBalloonToolTip6.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip6.PopupOnDemand = False
        CBalloonToolTip6.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip6.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip6.TipText = Nothing
        CBalloonToolTip6.Title = Nothing
        CBalloonToolTip6.VisibleTime = 4000
        Me.txt_CdKey3.BaloonToolTip = CBalloonToolTip6
        Me.txt_CdKey3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CdKey3.Centered = True
        Me.txt_CdKey3.DecimalPlace = 2
        Me.txt_CdKey3.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_CdKey3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CdKey3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdKey3.ForeColor = System.Drawing.Color.Black
        Me.txt_CdKey3.LeaveColor = System.Drawing.Color.White
        Me.txt_CdKey3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CdKey3.ListView = Nothing
        Me.txt_CdKey3.Location = New System.Drawing.Point(586, 64)
        Me.txt_CdKey3.Max = 999999999999.0R
        Me.txt_CdKey3.MaxLength = 6
        Me.txt_CdKey3.Min = -999999999999.0R
        Me.txt_CdKey3.Name = "txt_CdKey3"
        Me.txt_CdKey3.SearchColumnIndex = 0
        Me.txt_CdKey3.SelectedOnEnter = False
        Me.txt_CdKey3.Size = New System.Drawing.Size(179, 29)
        Me.txt_CdKey3.TabIndex = 272
        Me.txt_CdKey3.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CdKey3.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CdKey3.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CdKey3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CdKey3.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_CdKey2
        '
        Me.txt_CdKey2.BackColor = System.Drawing.Color.White
        CBalloonToolTip7.BackColor = CType(0, Long)
        CBalloonToolTip7.Centered = True
        CBalloonToolTip7.DelayTime = 4000
        CBalloonToolTip7.ForeColor = CType(0, Long)
        CBalloonToolTip7.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip7.PopupOnDemand = False
        CBalloonToolTip7.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip7.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip7.TipText = Nothing
        CBalloonToolTip7.Title = Nothing
        CBalloonToolTip7.VisibleTime = 4000
        Me.txt_CdKey2.BaloonToolTip = CBalloonToolTip7
        Me.txt_CdKey2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CdKey2.Centered = True
        Me.txt_CdKey2.DecimalPlace = 2
        Me.txt_CdKey2.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_CdKey2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CdKey2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdKey2.ForeColor = System.Drawing.Color.Black
        Me.txt_CdKey2.LeaveColor = System.Drawing.Color.White
        Me.txt_CdKey2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CdKey2.ListView = Nothing
        Me.txt_CdKey2.Location = New System.Drawing.Point(394, 64)
        Me.txt_CdKey2.Max = 999999999999.0R
        Me.txt_CdKey2.MaxLength = 6
        Me.txt_CdKey2.Min = -999999999999.0R
        Me.txt_CdKey2.Name = "txt_CdKey2"
        Me.txt_CdKey2.SearchColumnIndex = 0
        Me.txt_CdKey2.SelectedOnEnter = False
        Me.txt_CdKey2.Size = New System.Drawing.Size(166, 29)
        Me.txt_CdKey2.StringFormat = WebString.StringCase.UpperCase
        Me.txt_CdKey2.TabIndex = 271
        Me.txt_CdKey2.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CdKey2.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CdKey2.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CdKey2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CdKey2.ToolTipVisibleTime = CType(4000, Long)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 20)
        Me.Label1.TabIndex = 270
        Me.Label1.Tag = "NoTheme"
        Me.Label1.Text = "CdKey"
        '
        'txt_CdKey1
        '
        Me.txt_CdKey1.BackColor = System.Drawing.Color.White
        CBalloonToolTip8.BackColor = CType(0, Long)
        CBalloonToolTip8.Centered = True
        CBalloonToolTip8.DelayTime = 4000
        CBalloonToolTip8.ForeColor = CType(0, Long)
        CBalloonToolTip8.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip8.PopupOnDemand = False
        CBalloonToolTip8.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip8.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip8.TipText = Nothing
        CBalloonToolTip8.Title = Nothing
        CBalloonToolTip8.VisibleTime = 4000
        Me.txt_CdKey1.BaloonToolTip = CBalloonToolTip8
        Me.txt_CdKey1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CdKey1.Centered = True
        Me.txt_CdKey1.DecimalPlace = 2
        Me.txt_CdKey1.EnterColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txt_CdKey1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CdKey1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdKey1.ForeColor = System.Drawing.Color.Black
        Me.txt_CdKey1.LeaveColor = System.Drawing.Color.White
        Me.txt_CdKey1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CdKey1.ListView = Nothing
        Me.txt_CdKey1.Location = New System.Drawing.Point(202, 64)
        Me.txt_CdKey1.Max = 999999999999.0R
        Me.txt_CdKey1.MaxLength = 6
        Me.txt_CdKey1.Min = -999999999999.0R
        Me.txt_CdKey1.Name = "txt_CdKey1"
        Me.txt_CdKey1.SearchColumnIndex = 0
        Me.txt_CdKey1.SelectedOnEnter = False
        Me.txt_CdKey1.Size = New System.Drawing.Size(179, 29)
        Me.txt_CdKey1.TabIndex = 269
        Me.txt_CdKey1.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CdKey1.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CdKey1.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CdKey1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CdKey1.ToolTipVisibleTime = CType(4000, Long)
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(168, 152)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(26, 25)
        Me.Label24.TabIndex = 310
        Me.Label24.Tag = "NoTheme"
        Me.Label24.Text = "*"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(168, 66)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(26, 25)
        Me.Label23.TabIndex = 309
        Me.Label23.Tag = "NoTheme"
        Me.Label23.Text = "*"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkVisited = True
        Me.LinkLabel1.Location = New System.Drawing.Point(41, 317)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(523, 20)
        Me.LinkLabel1.TabIndex = 312
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Please Click here to open Activation Page ( Needs Internet  Connectivity )"
        Me.LinkLabel1.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label17.Location = New System.Drawing.Point(118, 391)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(352, 20)
        Me.Label17.TabIndex = 303
        Me.Label17.Tag = "NoTheme"
        Me.Label17.Text = "Kolkata : 0000000000, 0000000001"
        Me.Label17.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label16.Location = New System.Drawing.Point(41, 367)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(417, 20)
        Me.Label16.TabIndex = 302
        Me.Label16.Tag = "NoTheme"
        Me.Label16.Text = "Call at  Delhi     : 000-00000000 (30 Lines)"
        Me.Label16.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label15.Location = New System.Drawing.Point(41, 344)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(443, 20)
        Me.Label15.TabIndex = 301
        Me.Label15.Tag = "NoTheme"
        Me.Label15.Text = "Or visit www.vendor.example to get Activation Key."
        Me.Label15.Visible = False
        '
        'lbl_main
        '
        Me.lbl_main.AutoSize = True
        Me.lbl_main.BackColor = System.Drawing.Color.Transparent
        Me.lbl_main.Caption = "Registration"
        Me.lbl_main.Depth_3D = 3
        Me.lbl_main.Fill3D = False
        Me.lbl_main.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_main.ForeColor = System.Drawing.Color.Black
        Me.lbl_main.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.lbl_main.Label3DColor = System.Drawing.Color.DimGray
        Me.lbl_main.LabelBackColor = System.Drawing.Color.Transparent
        Me.lbl_main.LabelForeColor1 = System.Drawing.Color.White
        Me.lbl_main.LabelForeColor2 = System.Drawing.Color.White
        Me.lbl_main.Location = New System.Drawing.Point(399, 398)
        Me.lbl_main.Name = "lbl_main"
        Me.lbl_main.Shadow_Alignment = WebLabel3D.ShadowAlign.TopRight
        Me.lbl_main.Size = New System.Drawing.Size(237, 45)
        Me.lbl_main.TabIndex = 412
        Me.lbl_main.Visible = False
        '
        'Frm_Registration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.BackgroundImage = My.Resources.Resources.Dash_board_bg
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(800, 451)
        Me.Controls.Add(Me.grp_main)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lbl_main)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Registration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration of Web-E-Xbrl"
        Me.grp_main.ResumeLayout(False)
        Me.grp_main.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_NoOfUser As WebTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_getactivation As WebButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
