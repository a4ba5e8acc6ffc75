<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Registration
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Registration))
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim CBalloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim CBalloonToolTip4 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim CBalloonToolTip5 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim CBalloonToolTip6 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim CBalloonToolTip7 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btn_getActKey = New System.Windows.Forms.Button
        Me.txt_RegID = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_ACT3 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_ACT2 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_ACT1 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_CDKey3 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_CDKey2 = New Microsoft.Web.WebUtil.WebTextBox
        Me.txt_CDKey1 = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btn_Close
        '
        Me.btn_Close.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ForeColor = System.Drawing.Color.Navy
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(471, 233)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(100, 51)
        Me.btn_Close.TabIndex = 8
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = False
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.SystemColors.Control
        Me.btn_OK.BackgroundImage = CType(resources.GetObject("btn_OK.BackgroundImage"), System.Drawing.Image)
        Me.btn_OK.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.ForeColor = System.Drawing.Color.Navy
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.Location = New System.Drawing.Point(344, 233)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(98, 51)
        Me.btn_OK.TabIndex = 7
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.LinkVisited = True
        Me.LinkLabel1.Location = New System.Drawing.Point(80, 307)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(653, 18)
        Me.LinkLabel1.TabIndex = 481
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Please Click here to open Activation Page ( Needs Internet  Connectivity )"
        Me.LinkLabel1.Visible = False
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.AliceBlue
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(19, 177)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(147, 20)
        Me.Label7.TabIndex = 480
        Me.Label7.Tag = "NoTheme"
        Me.Label7.Text = "Activation Key"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(19, 84)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 20)
        Me.Label8.TabIndex = 478
        Me.Label8.Tag = "NoTheme"
        Me.Label8.Text = "CdKey"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(19, 12)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(267, 44)
        Me.Label10.TabIndex = 477
        Me.Label10.Tag = "NoTheme"
        Me.Label10.Text = "Registration"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(19, 132)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(153, 20)
        Me.Label9.TabIndex = 479
        Me.Label9.Tag = "NoTheme"
        Me.Label9.Text = "Registration Id"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Navy
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(602, 233)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(160, 51)
        Me.Button1.TabIndex = 486
        Me.Button1.Text = "Try Demo"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(264, 336)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(277, 22)
        Me.Label1.TabIndex = 492
        Me.Label1.Text = "Brasatia Galretec Limited"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(78, 414)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(658, 22)
        Me.Label5.TabIndex = 491
        Me.Label5.Text = "Contact : 000-00000000 (30 - Lines). Email : contact@vendor.example"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(10, 375)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(791, 22)
        Me.Label6.TabIndex = 493
        Me.Label6.Text = "12, Sample Street, Sample Town, Sample City-000000"
        '
        'btn_getActKey
        '
        Me.btn_getActKey.BackColor = System.Drawing.SystemColors.Control
        Me.btn_getActKey.BackgroundImage = CType(resources.GetObject("btn_getActKey.BackgroundImage"), System.Drawing.Image)
        Me.btn_getActKey.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_getActKey.ForeColor = System.Drawing.Color.Navy
        Me.btn_getActKey.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_getActKey.Location = New System.Drawing.Point(108, 233)
        Me.btn_getActKey.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btn_getActKey.Name = "btn_getActKey"
        Me.btn_getActKey.Size = New System.Drawing.Size(216, 51)
        Me.btn_getActKey.TabIndex = 494
        Me.btn_getActKey.Text = "Get Activation Key"
        Me.btn_getActKey.UseVisualStyleBackColor = False
        '
        'txt_RegID
        '
        Me.txt_RegID.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = True
        CBalloonToolTip1.DelayTime = 4000
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 4000
        Me.txt_RegID.BaloonToolTip = CBalloonToolTip1
        Me.txt_RegID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_RegID.Centered = True
        Me.txt_RegID.DecimalPlace = 2
        Me.txt_RegID.EnterColor = System.Drawing.Color.White
        Me.txt_RegID.EnterForeColor = System.Drawing.Color.Black
        Me.txt_RegID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RegID.ForeColor = System.Drawing.Color.Black
        Me.txt_RegID.LeaveColor = System.Drawing.Color.White
        Me.txt_RegID.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_RegID.ListView = Nothing
        Me.txt_RegID.Location = New System.Drawing.Point(201, 129)
        Me.txt_RegID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txt_RegID.Max = 999999999999.0R
        Me.txt_RegID.Min = -999999999999.0R
        Me.txt_RegID.Name = "txt_RegID"
        Me.txt_RegID.ReadOnly = True
        Me.txt_RegID.SearchColumnIndex = 0
        Me.txt_RegID.Size = New System.Drawing.Size(561, 26)
        Me.txt_RegID.StringFormat = WebString.StringCase.UpperCase
        Me.txt_RegID.TabIndex = 475
        Me.txt_RegID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_RegID.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_RegID.ToolTipDelayTime = CType(4000, Long)
        Me.txt_RegID.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_RegID.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_RegID.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_ACT3
        '
        Me.txt_ACT3.BackColor = System.Drawing.Color.White
        CBalloonToolTip2.BackColor = CType(0, Long)
        CBalloonToolTip2.Centered = True
        CBalloonToolTip2.DelayTime = 4000
        CBalloonToolTip2.ForeColor = CType(0, Long)
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip2.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 4000
        Me.txt_ACT3.BaloonToolTip = CBalloonToolTip2
        Me.txt_ACT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT3.Centered = True
        Me.txt_ACT3.DecimalPlace = 2
        Me.txt_ACT3.EnterColor = System.Drawing.Color.White
        Me.txt_ACT3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ACT3.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.LeaveColor = System.Drawing.Color.White
        Me.txt_ACT3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.ListView = Nothing
        Me.txt_ACT3.Location = New System.Drawing.Point(583, 174)
        Me.txt_ACT3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txt_ACT3.Max = 999999999999.0R
        Me.txt_ACT3.MaxLength = 6
        Me.txt_ACT3.Min = -999999999999.0R
        Me.txt_ACT3.Name = "txt_ACT3"
        Me.txt_ACT3.SearchColumnIndex = 0
        Me.txt_ACT3.Size = New System.Drawing.Size(179, 26)
        Me.txt_ACT3.StringFormat = WebString.StringCase.UpperCase
        Me.txt_ACT3.TabIndex = 5
        Me.txt_ACT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_ACT3.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ACT3.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ACT3.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ACT3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_ACT2
        '
        Me.txt_ACT2.BackColor = System.Drawing.Color.White
        CBalloonToolTip3.BackColor = CType(0, Long)
        CBalloonToolTip3.Centered = True
        CBalloonToolTip3.DelayTime = 4000
        CBalloonToolTip3.ForeColor = CType(0, Long)
        CBalloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip3.PopupOnDemand = False
        CBalloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip3.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip3.TipText = Nothing
        CBalloonToolTip3.Title = Nothing
        CBalloonToolTip3.VisibleTime = 4000
        Me.txt_ACT2.BaloonToolTip = CBalloonToolTip3
        Me.txt_ACT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT2.Centered = True
        Me.txt_ACT2.DecimalPlace = 2
        Me.txt_ACT2.EnterColor = System.Drawing.Color.White
        Me.txt_ACT2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ACT2.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.LeaveColor = System.Drawing.Color.White
        Me.txt_ACT2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.ListView = Nothing
        Me.txt_ACT2.Location = New System.Drawing.Point(392, 174)
        Me.txt_ACT2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txt_ACT2.Max = 999999999999.0R
        Me.txt_ACT2.MaxLength = 6
        Me.txt_ACT2.Min = -999999999999.0R
        Me.txt_ACT2.Name = "txt_ACT2"
        Me.txt_ACT2.SearchColumnIndex = 0
        Me.txt_ACT2.Size = New System.Drawing.Size(179, 26)
        Me.txt_ACT2.StringFormat = WebString.StringCase.UpperCase
        Me.txt_ACT2.TabIndex = 4
        Me.txt_ACT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_ACT2.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ACT2.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ACT2.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ACT2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_ACT1
        '
        Me.txt_ACT1.BackColor = System.Drawing.Color.White
        CBalloonToolTip4.BackColor = CType(0, Long)
        CBalloonToolTip4.Centered = True
        CBalloonToolTip4.DelayTime = 4000
        CBalloonToolTip4.ForeColor = CType(0, Long)
        CBalloonToolTip4.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip4.PopupOnDemand = False
        CBalloonToolTip4.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip4.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip4.TipText = Nothing
        CBalloonToolTip4.Title = Nothing
        CBalloonToolTip4.VisibleTime = 4000
        Me.txt_ACT1.BaloonToolTip = CBalloonToolTip4
        Me.txt_ACT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT1.Centered = True
        Me.txt_ACT1.DecimalPlace = 2
        Me.txt_ACT1.EnterColor = System.Drawing.Color.White
        Me.txt_ACT1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ACT1.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.LeaveColor = System.Drawing.Color.White
        Me.txt_ACT1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.ListView = Nothing
        Me.txt_ACT1.Location = New System.Drawing.Point(201, 174)
        Me.txt_ACT1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txt_ACT1.Max = 999999999999.0R
        Me.txt_ACT1.MaxLength = 6
        Me.txt_ACT1.Min = -999999999999.0R
        Me.txt_ACT1.Name = "txt_ACT1"
        Me.txt_ACT1.SearchColumnIndex = 0
        Me.txt_ACT1.Size = New System.Drawing.Size(179, 26)
        Me.txt_ACT1.StringFormat = WebString.StringCase.UpperCase
        Me.txt_ACT1.TabIndex = 3
        Me.txt_ACT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_ACT1.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_ACT1.ToolTipDelayTime = CType(4000, Long)
        Me.txt_ACT1.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_ACT1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_CDKey3
        '
        Me.txt_CDKey3.BackColor = System.Drawing.Color.White
        CBalloonToolTip5.BackColor = CType(0, Long)
        CBalloonToolTip5.Centered = True
        CBalloonToolTip5.DelayTime = 4000
        CBalloonToolTip5.ForeColor = CType(0, Long)
        CBalloonToolTip5.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip5.PopupOnDemand = False
        CBalloonToolTip5.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip5.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip5.TipText = Nothing
        CBalloonToolTip5.Title = Nothing
        CBalloonToolTip5.VisibleTime = 4000
        Me.txt_CDKey3.BaloonToolTip = CBalloonToolTip5
        Me.txt_CDKey3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey3.Centered = True
        Me.txt_CDKey3.DecimalPlace = 2
        Me.txt_CDKey3.EnterColor = System.Drawing.Color.White
        Me.txt_CDKey3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CDKey3.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.LeaveColor = System.Drawing.Color.White
        Me.txt_CDKey3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.ListView = Nothing
        Me.txt_CDKey3.Location = New System.Drawing.Point(583, 81)
        Me.txt_CDKey3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txt_CDKey3.Max = 999999999999.0R
        Me.txt_CDKey3.MaxLength = 6
        Me.txt_CDKey3.Min = -999999999999.0R
        Me.txt_CDKey3.Name = "txt_CDKey3"
        Me.txt_CDKey3.SearchColumnIndex = 0
        Me.txt_CDKey3.Size = New System.Drawing.Size(179, 26)
        Me.txt_CDKey3.StringFormat = WebString.StringCase.UpperCase
        Me.txt_CDKey3.TabIndex = 2
        Me.txt_CDKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_CDKey3.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey3.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CDKey3.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CDKey3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_CDKey2
        '
        Me.txt_CDKey2.BackColor = System.Drawing.Color.White
        CBalloonToolTip6.BackColor = CType(0, Long)
        CBalloonToolTip6.Centered = True
        CBalloonToolTip6.DelayTime = 4000
        CBalloonToolTip6.ForeColor = CType(0, Long)
        CBalloonToolTip6.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip6.PopupOnDemand = False
        CBalloonToolTip6.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip6.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip6.TipText = Nothing
        CBalloonToolTip6.Title = Nothing
        CBalloonToolTip6.VisibleTime = 4000
        Me.txt_CDKey2.BaloonToolTip = CBalloonToolTip6
        Me.txt_CDKey2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey2.Centered = True
        Me.txt_CDKey2.DecimalPlace = 2
        Me.txt_CDKey2.EnterColor = System.Drawing.Color.White
        Me.txt_CDKey2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CDKey2.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.LeaveColor = System.Drawing.Color.White
        Me.txt_CDKey2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.ListView = Nothing
        Me.txt_CDKey2.Location = New System.Drawing.Point(392, 81)
        Me.txt_CDKey2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txt_CDKey2.Max = 999999999999.0R
        Me.txt_CDKey2.MaxLength = 6
        Me.txt_CDKey2.Min = -999999999999.0R
        Me.txt_CDKey2.Name = "txt_CDKey2"
        Me.txt_CDKey2.SearchColumnIndex = 0
        Me.txt_CDKey2.Size = New System.Drawing.Size(179, 26)
        Me.txt_CDKey2.StringFormat = WebString.StringCase.UpperCase
        Me.txt_CDKey2.TabIndex = 1
        Me.txt_CDKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_CDKey2.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey2.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CDKey2.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CDKey2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.ToolTipVisibleTime = CType(4000, Long)
        '
        'txt_CDKey1
        '
        Me.txt_CDKey1.BackColor = System.Drawing.Color.White
        CBalloonToolTip7.BackColor = CType(0, Long)
        CBalloonToolTip7.Centered = True
        CBalloonToolTip7.DelayTime = 4000
        CBalloonToolTip7.ForeColor = CType(0, Long)
        CBalloonToolTip7.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip7.PopupOnDemand = False
        CBalloonToolTip7.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip7.TipFont = New System.Drawing.Font("Verdana", 8.0!)
        CBalloonToolTip7.TipText = Nothing
        CBalloonToolTip7.Title = Nothing
        CBalloonToolTip7.VisibleTime = 4000
        Me.txt_CDKey1.BaloonToolTip = CBalloonToolTip7
        Me.txt_CDKey1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey1.Centered = True
        Me.txt_CDKey1.DecimalPlace = 2
        Me.txt_CDKey1.EnterColor = System.Drawing.Color.White
        Me.txt_CDKey1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CDKey1.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.LeaveColor = System.Drawing.Color.White
        Me.txt_CDKey1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.ListView = Nothing
        Me.txt_CDKey1.Location = New System.Drawing.Point(201, 81)
        Me.txt_CDKey1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txt_CDKey1.Max = 999999999999.0R
        Me.txt_CDKey1.MaxLength = 6
        Me.txt_CDKey1.Min = -999999999999.0R
        Me.txt_CDKey1.Name = "txt_CDKey1"
        Me.txt_CDKey1.SearchColumnIndex = 0
        Me.txt_CDKey1.Size = New System.Drawing.Size(179, 26)
        Me.txt_CDKey1.StringFormat = WebString.StringCase.UpperCase
        Me.txt_CDKey1.TabIndex = 0
        Me.txt_CDKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_CDKey1.ToolTipBackColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey1.ToolTipDelayTime = CType(4000, Long)
        Me.txt_CDKey1.ToolTipFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.txt_CDKey1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.ToolTipVisibleTime = CType(4000, Long)
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(168, 82)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(26, 25)
        Me.Label23.TabIndex = 495
        Me.Label23.Tag = "NoTheme"
        Me.Label23.Text = "*"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(168, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 25)
        Me.Label2.TabIndex = 496
        Me.Label2.Tag = "NoTheme"
        Me.Label2.Text = "*"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(168, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 25)
        Me.Label3.TabIndex = 497
        Me.Label3.Tag = "NoTheme"
        Me.Label3.Text = "*"
        '
        'frm_Registration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.DimGray
        Me.BackgroundImage = My.Resources.Resources.Dash_board_bg
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(800, 451)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.btn_getActKey)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_RegID)
        Me.Controls.Add(Me.txt_ACT3)
        Me.Controls.Add(Me.txt_ACT2)
        Me.Controls.Add(Me.txt_ACT1)
        Me.Controls.Add(Me.txt_CDKey3)
        Me.Controls.Add(Me.txt_CDKey2)
        Me.Controls.Add(Me.txt_CDKey1)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_OK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Registration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration of Web-E-Xbrl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents txt_CDKey1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CDKey2 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CDKey3 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ACT1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ACT2 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ACT3 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_RegID As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_getActKey As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
