Namespace Microsoft.Web.WebUtil
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Registration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Registration))
        Dim CBalloonToolTip1 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip2 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip3 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip4 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip5 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip6 As CBalloonToolTip = New CBalloonToolTip()
        Dim CBalloonToolTip7 As CBalloonToolTip = New CBalloonToolTip()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_RegID = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_ACT3 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_ACT2 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_ACT1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_CDKey3 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_CDKey2 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_CDKey1 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.btn_getActKey = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_Close
        '
        Me.btn_Close.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btn_Close.ForeColor = System.Drawing.Color.Black
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(184, 210)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(75, 25)
        Me.btn_Close.TabIndex = 9
        Me.btn_Close.Text = "關閉"
        Me.btn_Close.UseVisualStyleBackColor = False
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_OK.BackgroundImage = CType(resources.GetObject("btn_OK.BackgroundImage"), System.Drawing.Image)
        Me.btn_OK.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btn_OK.ForeColor = System.Drawing.Color.Black
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.Location = New System.Drawing.Point(98, 210)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 25)
        Me.btn_OK.TabIndex = 8
        Me.btn_OK.Text = "確定"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.LightYellow
        Me.LinkLabel1.LinkColor = System.Drawing.Color.White
        Me.LinkLabel1.LinkVisited = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 56)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel1.TabIndex = 18
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "購買說明"
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.Silver
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.LightYellow
        Me.Label7.Location = New System.Drawing.Point(96, 125)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 12)
        Me.Label7.TabIndex = 14
        Me.Label7.Tag = "Separator"
        Me.Label7.Text = "-"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.LightYellow
        Me.Label8.Location = New System.Drawing.Point(178, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(11, 12)
        Me.Label8.TabIndex = 15
        Me.Label8.Tag = "Separator"
        Me.Label8.Text = "-"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.LightYellow
        Me.Label10.Location = New System.Drawing.Point(178, 181)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(11, 12)
        Me.Label10.TabIndex = 16
        Me.Label10.Tag = "Separator"
        Me.Label10.Text = "-"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.LightYellow
        Me.Label9.Location = New System.Drawing.Point(96, 181)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(11, 12)
        Me.Label9.TabIndex = 17
        Me.Label9.Tag = "Separator"
        Me.Label9.Text = "-"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(12, 210)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 25)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "試用"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "註冊編號："
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(12, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 12)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "註冊金鑰："
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(12, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 12)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "啟用碼："
        '
        'txt_RegID
        '
        Me.txt_RegID.BackColor = System.Drawing.Color.LightYellow
        CBalloonToolTip1.BackColor = -2147483624
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 500
        CBalloonToolTip1.ForeColor = -2147483625
        CBalloonToolTip1.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 3000
        Me.txt_RegID.BaloonToolTip = CBalloonToolTip1
        Me.txt_RegID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_RegID.Centered = False
        Me.txt_RegID.DecimalPlace = CType(0, Short)
        Me.txt_RegID.EnterColor = System.Drawing.Color.LightYellow
        Me.txt_RegID.EnterForeColor = System.Drawing.Color.Black
        Me.txt_RegID.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_RegID.ForeColor = System.Drawing.Color.Black
        Me.txt_RegID.LeaveColor = System.Drawing.Color.LightYellow
        Me.txt_RegID.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_RegID.ListView = Nothing
        Me.txt_RegID.Location = New System.Drawing.Point(100, 26)
        Me.txt_RegID.Max = 0
        Me.txt_RegID.Min = 0
        Me.txt_RegID.Name = "txt_RegID"
        Me.txt_RegID.ReadOnly = True
        Me.txt_RegID.SearchColumnIndex = 0
        Me.txt_RegID.Size = New System.Drawing.Size(181, 18)
        Me.txt_RegID.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.Text
        Me.txt_RegID.TabIndex = 0
        Me.txt_RegID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_RegID.ToolTipBackColor = System.Drawing.Color.Yellow
        Me.txt_RegID.ToolTipDelayTime = 500
        Me.txt_RegID.ToolTipFont = New System.Drawing.Font("新細明體", 9.0!)
        Me.txt_RegID.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_RegID.ToolTipVisibleTime = 3000
        '
        'txt_ACT3
        '
        Me.txt_ACT3.BackColor = System.Drawing.Color.LightYellow
        CBalloonToolTip2.BackColor = -2147483624
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = 500
        CBalloonToolTip2.ForeColor = -2147483625
        CBalloonToolTip2.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip2.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 3000
        Me.txt_ACT3.BaloonToolTip = CBalloonToolTip2
        Me.txt_ACT3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT3.Centered = False
        Me.txt_ACT3.DecimalPlace = CType(0, Short)
        Me.txt_ACT3.EnterColor = System.Drawing.Color.LightYellow
        Me.txt_ACT3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_ACT3.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.LeaveColor = System.Drawing.Color.LightYellow
        Me.txt_ACT3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.ListView = Nothing
        Me.txt_ACT3.Location = New System.Drawing.Point(200, 178)
        Me.txt_ACT3.Max = 0
        Me.txt_ACT3.MaxLength = 4
        Me.txt_ACT3.Min = 0
        Me.txt_ACT3.Name = "txt_ACT3"
        Me.txt_ACT3.SearchColumnIndex = 0
        Me.txt_ACT3.Size = New System.Drawing.Size(58, 18)
        Me.txt_ACT3.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.All_Uppercase
        Me.txt_ACT3.TabIndex = 3
        Me.txt_ACT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_ACT3.ToolTipBackColor = System.Drawing.Color.Yellow
        Me.txt_ACT3.ToolTipDelayTime = 500
        Me.txt_ACT3.ToolTipFont = New System.Drawing.Font("新細明體", 9.0!)
        Me.txt_ACT3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT3.ToolTipVisibleTime = 3000
        '
        'txt_ACT2
        '
        Me.txt_ACT2.BackColor = System.Drawing.Color.LightYellow
        CBalloonToolTip3.BackColor = -2147483624
        CBalloonToolTip3.Centered = False
        CBalloonToolTip3.DelayTime = 500
        CBalloonToolTip3.ForeColor = -2147483625
        CBalloonToolTip3.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip3.PopupOnDemand = False
        CBalloonToolTip3.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip3.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        CBalloonToolTip3.TipText = Nothing
        CBalloonToolTip3.Title = Nothing
        CBalloonToolTip3.VisibleTime = 3000
        Me.txt_ACT2.BaloonToolTip = CBalloonToolTip3
        Me.txt_ACT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT2.Centered = False
        Me.txt_ACT2.DecimalPlace = CType(0, Short)
        Me.txt_ACT2.EnterColor = System.Drawing.Color.LightYellow
        Me.txt_ACT2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_ACT2.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.LeaveColor = System.Drawing.Color.LightYellow
        Me.txt_ACT2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.ListView = Nothing
        Me.txt_ACT2.Location = New System.Drawing.Point(118, 178)
        Me.txt_ACT2.Max = 0
        Me.txt_ACT2.MaxLength = 4
        Me.txt_ACT2.Min = 0
        Me.txt_ACT2.Name = "txt_ACT2"
        Me.txt_ACT2.SearchColumnIndex = 0
        Me.txt_ACT2.Size = New System.Drawing.Size(58, 18)
        Me.txt_ACT2.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.All_Uppercase
        Me.txt_ACT2.TabIndex = 2
        Me.txt_ACT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_ACT2.ToolTipBackColor = System.Drawing.Color.Yellow
        Me.txt_ACT2.ToolTipDelayTime = 500
        Me.txt_ACT2.ToolTipFont = New System.Drawing.Font("新細明體", 9.0!)
        Me.txt_ACT2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT2.ToolTipVisibleTime = 3000
        '
        'txt_ACT1
        '
        Me.txt_ACT1.BackColor = System.Drawing.Color.LightYellow
        CBalloonToolTip4.BackColor = -2147483624
        CBalloonToolTip4.Centered = False
        CBalloonToolTip4.DelayTime = 500
        CBalloonToolTip4.ForeColor = -2147483625
        CBalloonToolTip4.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip4.PopupOnDemand = False
        CBalloonToolTip4.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip4.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        CBalloonToolTip4.TipText = Nothing
        CBalloonToolTip4.Title = Nothing
        CBalloonToolTip4.VisibleTime = 3000
        Me.txt_ACT1.BaloonToolTip = CBalloonToolTip4
        Me.txt_ACT1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ACT1.Centered = False
        Me.txt_ACT1.DecimalPlace = CType(0, Short)
        Me.txt_ACT1.EnterColor = System.Drawing.Color.LightYellow
        Me.txt_ACT1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_ACT1.ForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.LeaveColor = System.Drawing.Color.LightYellow
        Me.txt_ACT1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.ListView = Nothing
        Me.txt_ACT1.Location = New System.Drawing.Point(36, 178)
        Me.txt_ACT1.Max = 0
        Me.txt_ACT1.MaxLength = 4
        Me.txt_ACT1.Min = 0
        Me.txt_ACT1.Name = "txt_ACT1"
        Me.txt_ACT1.SearchColumnIndex = 0
        Me.txt_ACT1.Size = New System.Drawing.Size(58, 18)
        Me.txt_ACT1.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.All_Uppercase
        Me.txt_ACT1.TabIndex = 1
        Me.txt_ACT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_ACT1.ToolTipBackColor = System.Drawing.Color.Yellow
        Me.txt_ACT1.ToolTipDelayTime = 500
        Me.txt_ACT1.ToolTipFont = New System.Drawing.Font("新細明體", 9.0!)
        Me.txt_ACT1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_ACT1.ToolTipVisibleTime = 3000
        '
        'txt_CDKey3
        '
        Me.txt_CDKey3.BackColor = System.Drawing.Color.LightYellow
        CBalloonToolTip5.BackColor = -2147483624
        CBalloonToolTip5.Centered = False
        CBalloonToolTip5.DelayTime = 500
        CBalloonToolTip5.ForeColor = -2147483625
        CBalloonToolTip5.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip5.PopupOnDemand = False
        CBalloonToolTip5.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip5.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        CBalloonToolTip5.TipText = Nothing
        CBalloonToolTip5.Title = Nothing
        CBalloonToolTip5.VisibleTime = 3000
        Me.txt_CDKey3.BaloonToolTip = CBalloonToolTip5
        Me.txt_CDKey3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey3.Centered = False
        Me.txt_CDKey3.DecimalPlace = CType(0, Short)
        Me.txt_CDKey3.EnterColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey3.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_CDKey3.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.LeaveColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey3.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.ListView = Nothing
        Me.txt_CDKey3.Location = New System.Drawing.Point(200, 122)
        Me.txt_CDKey3.Max = 0
        Me.txt_CDKey3.MaxLength = 4
        Me.txt_CDKey3.Min = 0
        Me.txt_CDKey3.Name = "txt_CDKey3"
        Me.txt_CDKey3.SearchColumnIndex = 0
        Me.txt_CDKey3.Size = New System.Drawing.Size(58, 18)
        Me.txt_CDKey3.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.All_Uppercase
        Me.txt_CDKey3.TabIndex = 2
        Me.txt_CDKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_CDKey3.ToolTipBackColor = System.Drawing.Color.Yellow
        Me.txt_CDKey3.ToolTipDelayTime = 500
        Me.txt_CDKey3.ToolTipFont = New System.Drawing.Font("新細明體", 9.0!)
        Me.txt_CDKey3.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey3.ToolTipVisibleTime = 3000
        '
        'txt_CDKey2
        '
        Me.txt_CDKey2.BackColor = System.Drawing.Color.LightYellow
        CBalloonToolTip6.BackColor = -2147483624
        CBalloonToolTip6.Centered = False
        CBalloonToolTip6.DelayTime = 500
        CBalloonToolTip6.ForeColor = -2147483625
        CBalloonToolTip6.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip6.PopupOnDemand = False
        CBalloonToolTip6.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip6.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        CBalloonToolTip6.TipText = Nothing
        CBalloonToolTip6.Title = Nothing
        CBalloonToolTip6.VisibleTime = 3000
        Me.txt_CDKey2.BaloonToolTip = CBalloonToolTip6
        Me.txt_CDKey2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey2.Centered = False
        Me.txt_CDKey2.DecimalPlace = CType(0, Short)
        Me.txt_CDKey2.EnterColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_CDKey2.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.LeaveColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.ListView = Nothing
        Me.txt_CDKey2.Location = New System.Drawing.Point(118, 122)
        Me.txt_CDKey2.Max = 0
        Me.txt_CDKey2.MaxLength = 4
        Me.txt_CDKey2.Min = 0
        Me.txt_CDKey2.Name = "txt_CDKey2"
        Me.txt_CDKey2.SearchColumnIndex = 0
        Me.txt_CDKey2.Size = New System.Drawing.Size(58, 18)
        Me.txt_CDKey2.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.All_Uppercase
        Me.txt_CDKey2.TabIndex = 1
        Me.txt_CDKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_CDKey2.ToolTipBackColor = System.Drawing.Color.Yellow
        Me.txt_CDKey2.ToolTipDelayTime = 500
        Me.txt_CDKey2.ToolTipFont = New System.Drawing.Font("新細明體", 9.0!)
        Me.txt_CDKey2.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey2.ToolTipVisibleTime = 3000
        '
        'txt_CDKey1
        '
        Me.txt_CDKey1.BackColor = System.Drawing.Color.LightYellow
        CBalloonToolTip7.BackColor = -2147483624
        CBalloonToolTip7.Centered = False
        CBalloonToolTip7.DelayTime = 500
        CBalloonToolTip7.ForeColor = -2147483625
        CBalloonToolTip7.Icon = CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip7.PopupOnDemand = False
        CBalloonToolTip7.Style = CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip7.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        CBalloonToolTip7.TipText = Nothing
        CBalloonToolTip7.Title = Nothing
        CBalloonToolTip7.VisibleTime = 3000
        Me.txt_CDKey1.BaloonToolTip = CBalloonToolTip7
        Me.txt_CDKey1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_CDKey1.Centered = False
        Me.txt_CDKey1.DecimalPlace = CType(0, Short)
        Me.txt_CDKey1.EnterColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey1.EnterForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.Font = New System.Drawing.Font("細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_CDKey1.ForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.LeaveColor = System.Drawing.Color.LightYellow
        Me.txt_CDKey1.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.ListView = Nothing
        Me.txt_CDKey1.Location = New System.Drawing.Point(36, 122)
        Me.txt_CDKey1.Max = 0
        Me.txt_CDKey1.MaxLength = 4
        Me.txt_CDKey1.Min = 0
        Me.txt_CDKey1.Name = "txt_CDKey1"
        Me.txt_CDKey1.SearchColumnIndex = 0
        Me.txt_CDKey1.Size = New System.Drawing.Size(58, 18)
        Me.txt_CDKey1.StringFormat = Microsoft.Web.WebUtil.WebString.StringCase.All_Uppercase
        Me.txt_CDKey1.TabIndex = 0
        Me.txt_CDKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_CDKey1.ToolTipBackColor = System.Drawing.Color.Yellow
        Me.txt_CDKey1.ToolTipDelayTime = 500
        Me.txt_CDKey1.ToolTipFont = New System.Drawing.Font("新細明體", 9.0!)
        Me.txt_CDKey1.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_CDKey1.ToolTipVisibleTime = 3000
        '
        'btn_getActKey
        '
        Me.btn_getActKey.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn_getActKey.BackgroundImage = CType(resources.GetObject("btn_getActKey.BackgroundImage"), System.Drawing.Image)
        Me.btn_getActKey.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btn_getActKey.ForeColor = System.Drawing.Color.Black
        Me.btn_getActKey.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_getActKey.Location = New System.Drawing.Point(100, 52)
        Me.btn_getActKey.Name = "btn_getActKey"
        Me.btn_getActKey.Size = New System.Drawing.Size(120, 25)
        Me.btn_getActKey.TabIndex = 4
        Me.btn_getActKey.Text = "取得啟用碼"
        Me.btn_getActKey.UseVisualStyleBackColor = False
        '
        'frm_Registration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(267, 250)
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_Registration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "註冊資訊"
        Me.TopMost = True
        Me.ResumeLayout()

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
End Class
End Namespace
