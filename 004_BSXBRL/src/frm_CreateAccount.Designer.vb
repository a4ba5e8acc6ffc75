<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CreateAccount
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
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip4 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CreateAccount))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_AccName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.cmb_ParentGroup = New WebControl.WebCombo()
        Me.cmb_BalType = New WebControl.WebCombo()
        Me.cmb_ItemType = New WebControl.WebCombo()
        Me.cmb_AccType = New WebControl.WebCombo()
        Me.Lst_Account = New System.Windows.Forms.ListView()
        Me.clm_AccNme = New System.Windows.Forms.ColumnHeader()
        Me.clm_ParentGroup = New System.Windows.Forms.ColumnHeader()
        Me.clm_AccType = New System.Windows.Forms.ColumnHeader()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 131)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Account Creation"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 178)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Balance Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 239)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Parent Tag"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 299)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Item Type"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 355)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Account Name"
        '
        'btn_Save
        '
        Me.btn_Save.Image = My.Resources.Resources.save1
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(20, 54)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(92, 28)
        Me.btn_Save.TabIndex = 6
        Me.btn_Save.Text = "  Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Image = My.Resources.Resources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(461, 4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(75, 25)
        Me.btn_Close.TabIndex = 7
        Me.btn_Close.Text = " Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 413)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Parent Account ID"
        '
        'txt_AccName
        '
        Me.txt_AccName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_AccName.BackColor = System.Drawing.Color.White
        Me.txt_AccName.Backcolor1 = System.Drawing.Color.White
        Me.txt_AccName.ConnectToListView = False
        Me.txt_AccName.CustomInputTypeString = Nothing
        Me.txt_AccName.EnterColor = System.Drawing.Color.White
        Me.txt_AccName.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_AccName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AccName.ForeColor = System.Drawing.Color.Black
        Me.txt_AccName.HelpString = ""
        Me.txt_AccName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.NONE
        Me.txt_AccName.IsValidated = False
        Me.txt_AccName.LeaveColor = System.Drawing.Color.White
        Me.txt_AccName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_AccName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AccName.ListView = Nothing
        Me.txt_AccName.Location = New System.Drawing.Point(19, 371)
        Me.txt_AccName.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_AccName.MandatoryField = False
        Me.txt_AccName.Max = ""
        Me.txt_AccName.Min = ""
        Me.txt_AccName.Name = "txt_AccName"
        Me.txt_AccName.OnEnterBackMoveFocus = False
        Me.txt_AccName.OnLeftRightMoveFocus = False
        Me.txt_AccName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.txt_AccName.RegularExpression = Nothing
        Me.txt_AccName.RegularExpressionErrorMessage = Nothing
        Me.txt_AccName.SearchColumnIndex = 0
        Me.txt_AccName.ShowHelp = False
        Me.txt_AccName.ShowMessage = False
        Me.txt_AccName.Size = New System.Drawing.Size(357, 20)
        Me.txt_AccName.TabIndex = 4
        '
        'cmb_ParentGroup
        '
        Me.cmb_ParentGroup.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = -2147483643
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = CType(50, Long)
        CBalloonToolTip1.ForeColor = -2147483640
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.eNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.eBalloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = CType(5000, Long)
        Me.cmb_ParentGroup.BaloonToolTip = CBalloonToolTip1
        Me.cmb_ParentGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ParentGroup.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmb_ParentGroup.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_ParentGroup.ForeColor = System.Drawing.Color.Black
        Me.cmb_ParentGroup.FormattingEnabled = False
        Me.cmb_ParentGroup.Items.AddRange(New Object() {"Asset", "Liability"})
        Me.cmb_ParentGroup.LeaveColor = System.Drawing.Color.White
        Me.cmb_ParentGroup.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_ParentGroup.Location = New System.Drawing.Point(20, 428)
        Me.cmb_ParentGroup.Name = "cmb_ParentGroup"
        Me.cmb_ParentGroup.Size = New System.Drawing.Size(356, 21)
        Me.cmb_ParentGroup.TabIndex = 5
        Me.cmb_ParentGroup.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_BalType
        '
        Me.cmb_BalType.BackColor = System.Drawing.Color.White
        CBalloonToolTip2.BackColor = -2147483643
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = CType(50, Long)
        CBalloonToolTip2.ForeColor = -2147483640
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.eNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.eBalloon
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = CType(5000, Long)
        Me.cmb_BalType.BaloonToolTip = CBalloonToolTip2
        Me.cmb_BalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BalType.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmb_BalType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.ForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.FormattingEnabled = False
        Me.cmb_BalType.Items.AddRange(New Object() {"Asset", "Liability"})
        Me.cmb_BalType.LeaveColor = System.Drawing.Color.White
        Me.cmb_BalType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_BalType.Location = New System.Drawing.Point(16, 194)
        Me.cmb_BalType.Name = "cmb_BalType"
        Me.cmb_BalType.Size = New System.Drawing.Size(357, 21)
        Me.cmb_BalType.TabIndex = 2
        Me.cmb_BalType.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_ItemType
        '
        Me.cmb_ItemType.BackColor = System.Drawing.Color.White
        CBalloonToolTip3.BackColor = -2147483643
        CBalloonToolTip3.Centered = False
        CBalloonToolTip3.DelayTime = CType(50, Long)
        CBalloonToolTip3.ForeColor = -2147483640
        CBalloonToolTip3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.eNoIcon
        CBalloonToolTip3.PopupOnDemand = False
        CBalloonToolTip3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.eBalloon
        CBalloonToolTip3.TipFont = Nothing
        CBalloonToolTip3.TipText = Nothing
        CBalloonToolTip3.Title = Nothing
        CBalloonToolTip3.VisibleTime = CType(5000, Long)
        Me.cmb_ItemType.BaloonToolTip = CBalloonToolTip3
        Me.cmb_ItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ItemType.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmb_ItemType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_ItemType.ForeColor = System.Drawing.Color.Black
        Me.cmb_ItemType.FormattingEnabled = False
        Me.cmb_ItemType.Items.AddRange(New Object() {"Decimal", "String"})
        Me.cmb_ItemType.LeaveColor = System.Drawing.Color.White
        Me.cmb_ItemType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_ItemType.Location = New System.Drawing.Point(16, 315)
        Me.cmb_ItemType.Name = "cmb_ItemType"
        Me.cmb_ItemType.Size = New System.Drawing.Size(357, 21)
        Me.cmb_ItemType.TabIndex = 4
        Me.cmb_ItemType.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'cmb_AccType
        '
        Me.cmb_AccType.BackColor = System.Drawing.Color.White
        CBalloonToolTip4.BackColor = -2147483643
        CBalloonToolTip4.Centered = False
        CBalloonToolTip4.DelayTime = CType(50, Long)
        CBalloonToolTip4.ForeColor = -2147483640
        CBalloonToolTip4.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.eNoIcon
        CBalloonToolTip4.PopupOnDemand = False
        CBalloonToolTip4.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.eBalloon
        CBalloonToolTip4.TipFont = Nothing
        CBalloonToolTip4.TipText = Nothing
        CBalloonToolTip4.Title = Nothing
        CBalloonToolTip4.VisibleTime = CType(5000, Long)
        Me.cmb_AccType.BaloonToolTip = CBalloonToolTip4
        Me.cmb_AccType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_AccType.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmb_AccType.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_AccType.ForeColor = System.Drawing.Color.Black
        Me.cmb_AccType.FormattingEnabled = False
        Me.cmb_AccType.Items.AddRange(New Object() {"Monetary item", "Non-monetary item"})
        Me.cmb_AccType.LeaveColor = System.Drawing.Color.White
        Me.cmb_AccType.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_AccType.Location = New System.Drawing.Point(16, 251)
        Me.cmb_AccType.Name = "cmb_AccType"
        Me.cmb_AccType.Size = New System.Drawing.Size(357, 21)
        Me.cmb_AccType.TabIndex = 3
        Me.cmb_AccType.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Lst_Account
        '
        Me.Lst_Account.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_AccNme, Me.clm_ParentGroup, Me.clm_AccType})
        Me.Lst_Account.Location = New System.Drawing.Point(384, 13)
        Me.Lst_Account.Name = "Lst_Account"
        Me.Lst_Account.Size = New System.Drawing.Size(442, 574)
        Me.Lst_Account.TabIndex = 1
        Me.Lst_Account.UseCompatibleStateImageBehavior = False
        Me.Lst_Account.View = System.Windows.Forms.View.Details
        '
        'clm_AccNme
        '
        Me.clm_AccNme.Text = "Item Type"
        Me.clm_AccNme.Width = 141
        '
        'clm_ParentGroup
        '
        Me.clm_ParentGroup.Text = "Account Name"
        Me.clm_ParentGroup.Width = 168
        '
        'clm_AccType
        '
        Me.clm_AccType.Text = "Balance Type"
        Me.clm_AccType.Width = 130
        '
        'lbl_Message
        '
        Me.lbl_Message.AutoSize = True
        Me.lbl_Message.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Message.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_Message.Location = New System.Drawing.Point(132, 59)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(110, 13)
        Me.lbl_Message.TabIndex = 8
        Me.lbl_Message.Text = "(Click to Save Again)"
        '
        'frm_CreateAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(841, 599)
        Me.Controls.Add(Me.Lst_Account)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.txt_AccName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_Message)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_ParentGroup)
        Me.Controls.Add(Me.cmb_BalType)
        Me.Controls.Add(Me.cmb_ItemType)
        Me.Controls.Add(Me.cmb_AccType)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_CreateAccount"
        Me.Text = "Account Creation"
        Me.TopMost = True
        Me.ResumeLayout()

    End Sub
    Friend WithEvents cmb_AccType As WebControl.WebCombo
    Friend WithEvents cmb_BalType As WebControl.WebCombo
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_AccName As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btn_Save As Button
    Friend WithEvents btn_Close As Button
    Friend WithEvents cmb_ParentGroup As WebControl.WebCombo
    Friend WithEvents cmb_ItemType As WebControl.WebCombo
    Friend WithEvents Label6 As Label
    Friend WithEvents Lst_Account As ListView
    Friend WithEvents clm_AccNme As ColumnHeader
    Friend WithEvents clm_ParentGroup As ColumnHeader
    Friend WithEvents clm_AccType As ColumnHeader
    Friend WithEvents lbl_Message As Label
End Class
