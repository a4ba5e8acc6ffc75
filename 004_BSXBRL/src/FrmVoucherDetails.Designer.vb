<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVoucherDetails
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
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblmessage2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_tcramt = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_tdebit = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Lst_vouchers = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_searchAc = New Microsoft.Web.WebUtil.WebTextBox()
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.txt_searchAc)
        Me.GradientPanel1.Controls.Add(Me.Label4)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.lblmessage2)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rectangles
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(802, 541)
        Me.GradientPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(221, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Balance Sheet A/Cs   "
        '
        'lblmessage2
        '
        Me.lblmessage2.AutoSize = True
        Me.lblmessage2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmessage2.ForeColor = System.Drawing.Color.Red
        Me.lblmessage2.Location = New System.Drawing.Point(156, 130)
        Me.lblmessage2.Name = "lblmessage2"
        Me.lblmessage2.Size = New System.Drawing.Size(514, 17)
        Me.lblmessage2.TabIndex = 1
        Me.lblmessage2.Text = "Press Enter to Continue, to Add New Voucher "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txt_tcramt)
        Me.GroupBox1.Controls.Add(Me.txt_tdebit)
        Me.GroupBox1.Controls.Add(Me.Lst_vouchers)
        Me.GroupBox1.Location = New System.Drawing.Point(90, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(691, 106)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(110, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(252, 14)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Changed by F4, For Multiple Voucher    "
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(416, 79)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(172, 21)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close (Esc)"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Total Balance   "
        '
        'txt_tcramt
        '
        Me.txt_tcramt.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_tcramt.Backcolor = System.Drawing.Color.White
        Me.txt_tcramt.Backcolor1 = System.Drawing.Color.White
        Me.txt_tcramt.ConnectToListView = False
        Me.txt_tcramt.CustomInputTypeString = Nothing
        Me.txt_tcramt.EnterColor = System.Drawing.Color.White
        Me.txt_tcramt.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_tcramt.EnterForeColor = System.Drawing.Color.DarkBlue
        Me.txt_tcramt.ForeColor = System.Drawing.Color.DarkBlue
        Me.txt_tcramt.HelpString = ""
        Me.txt_tcramt.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Numeric
        Me.txt_tcramt.IsValidated = False
        Me.txt_tcramt.LeaveColor = System.Drawing.Color.White
        Me.txt_tcramt.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_tcramt.LeaveForeColor = System.Drawing.Color.DarkBlue
        Me.txt_tcramt.ListView = Nothing
        Me.txt_tcramt.Location = New System.Drawing.Point(444, 0)
        Me.txt_tcramt.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_tcramt.MandatoryField = False
        Me.txt_tcramt.Max = New Decimal(New Integer() {14, 0, 0, 0})
        Me.txt_tcramt.Min = New Decimal(New Integer() {0, 0, 0, -2147483648})
        Me.txt_tcramt.Name = "txt_tcramt"
        Me.txt_tcramt.OnEnterBackMoveFocus = False
        Me.txt_tcramt.OnLeftRightMoveFocus = False
        Me.txt_tcramt.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.Tow
        Me.txt_tcramt.RegularExpression = Nothing
        Me.txt_tcramt.RegularExpressionErrorMessage = Nothing
        Me.txt_tcramt.SearchColumnIndex = 0
        Me.txt_tcramt.ShowHelp = False
        Me.txt_tcramt.ShowMessage = False
        Me.txt_tcramt.Size = New System.Drawing.Size(137, 20)
        Me.txt_tcramt.TabIndex = 6
        Me.txt_tcramt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_tdebit
        '
        Me.txt_tdebit.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_tdebit.Backcolor = System.Drawing.Color.White
        Me.txt_tdebit.Backcolor1 = System.Drawing.Color.White
        Me.txt_tdebit.ConnectToListView = False
        Me.txt_tdebit.CustomInputTypeString = Nothing
        Me.txt_tdebit.EnterColor = System.Drawing.Color.White
        Me.txt_tdebit.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_tdebit.EnterForeColor = System.Drawing.Color.DarkBlue
        Me.txt_tdebit.ForeColor = System.Drawing.Color.DarkBlue
        Me.txt_tdebit.HelpString = ""
        Me.txt_tdebit.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Numeric
        Me.txt_tdebit.IsValidated = False
        Me.txt_tdebit.LeaveColor = System.Drawing.Color.White
        Me.txt_tdebit.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_tdebit.LeaveForeColor = System.Drawing.Color.DarkBlue
        Me.txt_tdebit.ListView = Nothing
        Me.txt_tdebit.Location = New System.Drawing.Point(276, 0)
        Me.txt_tdebit.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_tdebit.MandatoryField = False
        Me.txt_tdebit.Max = New Decimal(New Integer() {14, 0, 0, 0})
        Me.txt_tdebit.Min = New Decimal(New Integer() {0, 0, 0, -2147483648})
        Me.txt_tdebit.Name = "txt_tdebit"
        Me.txt_tdebit.OnEnterBackMoveFocus = False
        Me.txt_tdebit.OnLeftRightMoveFocus = False
        Me.txt_tdebit.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.Tow
        Me.txt_tdebit.RegularExpression = Nothing
        Me.txt_tdebit.RegularExpressionErrorMessage = Nothing
        Me.txt_tdebit.SearchColumnIndex = 0
        Me.txt_tdebit.ShowHelp = False
        Me.txt_tdebit.ShowMessage = False
        Me.txt_tdebit.Size = New System.Drawing.Size(143, 20)
        Me.txt_tdebit.TabIndex = 5
        Me.txt_tdebit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lst_vouchers
        '
        Me.Lst_vouchers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.Lst_vouchers.FullRowSelect = True
        Me.Lst_vouchers.HideSelection = False
        Me.Lst_vouchers.Location = New System.Drawing.Point(16, 18)
        Me.Lst_vouchers.Name = "Lst_vouchers"
        Me.Lst_vouchers.Size = New System.Drawing.Size(565, 57)
        Me.Lst_vouchers.TabIndex = 0
        Me.Lst_vouchers.UseCompatibleStateImageBehavior = False
        Me.Lst_vouchers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Ac Type"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Description"
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "xxx"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "XXXXX"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Dr Amt"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Cr Amt"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Balance."
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "ss"
        Me.ColumnHeader8.Width = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(767, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "   "
        '
        'txt_searchAc
        '
        Me.txt_searchAc.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_searchAc.Backcolor = System.Drawing.Color.White
        Me.txt_searchAc.Backcolor1 = System.Drawing.Color.White
        Me.txt_searchAc.ConnectToListView = False
        Me.txt_searchAc.CustomInputTypeString = Nothing
        Me.txt_searchAc.EnterColor = System.Drawing.Color.White
        Me.txt_searchAc.EnterFocusColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_searchAc.EnterForeColor = System.Drawing.Color.DarkBlue
        Me.txt_searchAc.HelpString = ""
        Me.txt_searchAc.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.AlphaNumeric
        Me.txt_searchAc.IsValidated = False
        Me.txt_searchAc.LeaveColor = System.Drawing.Color.White
        Me.txt_searchAc.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_searchAc.LeaveForeColor = System.Drawing.Color.DarkBlue
        Me.txt_searchAc.ListView = Me.Lst_vouchers
        Me.txt_searchAc.Location = New System.Drawing.Point(-10, 447)
        Me.txt_searchAc.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_searchAc.MandatoryField = False
        Me.txt_searchAc.Max = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_searchAc.Min = New Decimal(New Integer() {0, 0, 0, -2147483648})
        Me.txt_searchAc.Name = "txt_searchAc"
        Me.txt_searchAc.OnEnterBackMoveFocus = False
        Me.txt_searchAc.OnLeftRightMoveFocus = False
        Me.txt_searchAc.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_searchAc.RegularExpression = Nothing
        Me.txt_searchAc.RegularExpressionErrorMessage = Nothing
        Me.txt_searchAc.SearchColumnIndex = 0
        Me.txt_searchAc.ShowHelp = False
        Me.txt_searchAc.ShowMessage = False
        Me.txt_searchAc.Size = New System.Drawing.Size(10, 10)
        Me.txt_searchAc.TabIndex = 4
        '
        'FrmVoucherDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 541)
        Me.Controls.Add(Me.GradientPanel1)
        Me.KeyPreview = True
        Me.Name = "FrmVoucherDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmVoucherDetails"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Lst_vouchers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents lblmessage2 As System.Windows.Forms.Label
    Friend WithEvents txt_tcramt As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_tdebit As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_searchAc As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
