<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_AutoFilDetaill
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_AutoFilDetaill))
        Dim Ball3 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Col = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txt_LblCol = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Row = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_AftrCol2 = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_PyTag = New Microsoft.Web.WebUtil.WebTextBox()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-1, 174)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Column"
        '
        'txt_Col
        '
        Me.txt_Col.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.T_CURRENCY
        Me.txt_Col.BackColor = System.Drawing.Color.White
        Me.txt_Col.Backcolor1 = System.Drawing.Color.White
        Me.txt_Col.ConnectToListView = False
        Me.txt_Col.CustomInputTypeString = Nothing
        Me.txt_Col.EnterColor = System.Drawing.Color.White
        Me.txt_Col.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_Col.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Col.ForeColor = System.Drawing.Color.Black
        Me.txt_Col.HelpString = ""
        Me.txt_Col.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_Col.IsValidated = False
        Me.txt_Col.LeaveColor = System.Drawing.Color.White
        Me.txt_Col.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Col.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Col.ListView = Nothing
        Me.txt_Col.Location = New System.Drawing.Point(123, 172)
        Me.txt_Col.MandatoryColor = System.Drawing.Color.LightYellow
        Me.txt_Col.MandatoryField = False
        Me.txt_Col.Max = 11230622!
        Me.txt_Col.Min = 0!
        Me.txt_Col.Name = "txt_Col"
        Me.txt_Col.OnEnterBackMoveFocus = False
        Me.txt_Col.OnLeftRightMoveFocus = False
        Me.txt_Col.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.WHOLE_NUMBER
        Me.txt_Col.RegularExpression = Nothing
        Me.txt_Col.RegularExpressionErrorMessage = Nothing
        Me.txt_Col.SearchColumnIndex = 0
        Me.txt_Col.ShowHelp = False
        Me.txt_Col.ShowMessage = False
        Me.txt_Col.Size = New System.Drawing.Size(181, 20)
        Me.txt_Col.TabIndex = 1
        Me.txt_Col.Text = "0"
        Me.txt_Col.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.save
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(129, 325)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 32)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "&Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txt_LblCol
        '
        Me.txt_LblCol.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.T_CURRENCY
        Me.txt_LblCol.BackColor = System.Drawing.Color.White
        Me.txt_LblCol.Backcolor1 = System.Drawing.Color.White
        Me.txt_LblCol.ConnectToListView = False
        Me.txt_LblCol.CustomInputTypeString = Nothing
        Me.txt_LblCol.EnterColor = System.Drawing.Color.White
        Me.txt_LblCol.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_LblCol.EnterForeColor = System.Drawing.Color.Black
        Me.txt_LblCol.ForeColor = System.Drawing.Color.Black
        Me.txt_LblCol.HelpString = ""
        Me.txt_LblCol.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_LblCol.IsValidated = False
        Me.txt_LblCol.LeaveColor = System.Drawing.Color.White
        Me.txt_LblCol.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_LblCol.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_LblCol.ListView = Nothing
        Me.txt_LblCol.Location = New System.Drawing.Point(123, 198)
        Me.txt_LblCol.MandatoryColor = System.Drawing.Color.LightYellow
        Me.txt_LblCol.MandatoryField = False
        Me.txt_LblCol.Max = 11230622!
        Me.txt_LblCol.Min = 0!
        Me.txt_LblCol.Name = "txt_LblCol"
        Me.txt_LblCol.OnEnterBackMoveFocus = False
        Me.txt_LblCol.OnLeftRightMoveFocus = False
        Me.txt_LblCol.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.WHOLE_NUMBER
        Me.txt_LblCol.RegularExpression = Nothing
        Me.txt_LblCol.RegularExpressionErrorMessage = Nothing
        Me.txt_LblCol.SearchColumnIndex = 0
        Me.txt_LblCol.ShowHelp = False
        Me.txt_LblCol.ShowMessage = False
        Me.txt_LblCol.Size = New System.Drawing.Size(181, 20)
        Me.txt_LblCol.TabIndex = 2
        Me.txt_LblCol.Text = "0"
        Me.txt_LblCol.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "OF Label Column"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 149)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "After Row"
        Me.Label1.Visible = False
        '
        'txt_Row
        '
        Me.txt_Row.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.T_CURRENCY
        Me.txt_Row.BackColor = System.Drawing.Color.White
        Me.txt_Row.Backcolor1 = System.Drawing.Color.White
        Me.txt_Row.ConnectToListView = False
        Me.txt_Row.CustomInputTypeString = Nothing
        Me.txt_Row.EnterColor = System.Drawing.Color.White
        Me.txt_Row.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_Row.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Row.ForeColor = System.Drawing.Color.Black
        Me.txt_Row.HelpString = ""
        Me.txt_Row.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_Row.IsValidated = False
        Me.txt_Row.LeaveColor = System.Drawing.Color.White
        Me.txt_Row.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Row.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Row.ListView = Nothing
        Me.txt_Row.Location = New System.Drawing.Point(123, 147)
        Me.txt_Row.MandatoryColor = System.Drawing.Color.LightYellow
        Me.txt_Row.MandatoryField = False
        Me.txt_Row.Max = 11230622!
        Me.txt_Row.Min = 0!
        Me.txt_Row.Name = "txt_Row"
        Me.txt_Row.OnEnterBackMoveFocus = False
        Me.txt_Row.OnLeftRightMoveFocus = False
        Me.txt_Row.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.WHOLE_NUMBER
        Me.txt_Row.RegularExpression = Nothing
        Me.txt_Row.RegularExpressionErrorMessage = Nothing
        Me.txt_Row.SearchColumnIndex = 0
        Me.txt_Row.ShowHelp = False
        Me.txt_Row.ShowMessage = False
        Me.txt_Row.Size = New System.Drawing.Size(181, 20)
        Me.txt_Row.TabIndex = 3
        Me.txt_Row.Text = "0"
        Me.txt_Row.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_Row.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 248)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Level Of Round"
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.White
        Ball3.BackColor = CType(0, Long)
        Ball3.Centered = False
        Ball3.DelayTime = 500
        Ball3.ForeColor = CType(0, Long)
        Ball3.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        Ball3.PopupOnDemand = False
        Ball3.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        Ball3.TipFont = Nothing
        Ball3.TipText = Nothing
        Ball3.Title = Nothing
        Ball3.VisibleTime = 5000
        Me.WebCombo1.BaloonToolTip = Ball3
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.WebCombo1.EnterColor = System.Drawing.Color.Yellow
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.LeaveColor = System.Drawing.Color.White
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(125, 244)
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(181, 23)
        Me.WebCombo1.TabIndex = 7
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(35, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Auto Fill"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(122, 117)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 17)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Yes"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(169, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "No"
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Image = My.Resources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(223, 325)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(88, 32)
        Me.btn_Close.TabIndex = 9
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(50, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 20)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "After Column"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_AftrCol2
        '
        Me.txt_AftrCol2.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.T_CURRENCY
        Me.txt_AftrCol2.BackColor = System.Drawing.Color.White
        Me.txt_AftrCol2.Backcolor1 = System.Drawing.Color.White
        Me.txt_AftrCol2.ConnectToListView = False
        Me.txt_AftrCol2.CustomInputTypeString = Nothing
        Me.txt_AftrCol2.EnterColor = System.Drawing.Color.White
        Me.txt_AftrCol2.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_AftrCol2.EnterForeColor = System.Drawing.Color.Black
        Me.txt_AftrCol2.ForeColor = System.Drawing.Color.Black
        Me.txt_AftrCol2.HelpString = ""
        Me.txt_AftrCol2.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_AftrCol2.IsValidated = False
        Me.txt_AftrCol2.LeaveColor = System.Drawing.Color.White
        Me.txt_AftrCol2.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_AftrCol2.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_AftrCol2.ListView = Nothing
        Me.txt_AftrCol2.Location = New System.Drawing.Point(123, 86)
        Me.txt_AftrCol2.MandatoryColor = System.Drawing.Color.LightYellow
        Me.txt_AftrCol2.MandatoryField = False
        Me.txt_AftrCol2.Max = 11230622!
        Me.txt_AftrCol2.Min = 0!
        Me.txt_AftrCol2.Name = "txt_AftrCol2"
        Me.txt_AftrCol2.OnEnterBackMoveFocus = False
        Me.txt_AftrCol2.OnLeftRightMoveFocus = False
        Me.txt_AftrCol2.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.WHOLE_NUMBER
        Me.txt_AftrCol2.RegularExpression = Nothing
        Me.txt_AftrCol2.RegularExpressionErrorMessage = Nothing
        Me.txt_AftrCol2.SearchColumnIndex = 0
        Me.txt_AftrCol2.ShowHelp = False
        Me.txt_AftrCol2.ShowMessage = False
        Me.txt_AftrCol2.Size = New System.Drawing.Size(181, 20)
        Me.txt_AftrCol2.TabIndex = 0
        Me.txt_AftrCol2.Text = "0"
        Me.txt_AftrCol2.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(37, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 18)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Py Tag"
        Me.Label9.Visible = False
        '
        'txt_PyTag
        '
        Me.txt_PyTag.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.T_CURRENCY
        Me.txt_PyTag.BackColor = System.Drawing.Color.White
        Me.txt_PyTag.Backcolor1 = System.Drawing.Color.White
        Me.txt_PyTag.ConnectToListView = False
        Me.txt_PyTag.CustomInputTypeString = Nothing
        Me.txt_PyTag.EnterColor = System.Drawing.Color.White
        Me.txt_PyTag.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_PyTag.EnterForeColor = System.Drawing.Color.Black
        Me.txt_PyTag.ForeColor = System.Drawing.Color.Black
        Me.txt_PyTag.HelpString = ""
        Me.txt_PyTag.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_PyTag.IsValidated = False
        Me.txt_PyTag.LeaveColor = System.Drawing.Color.White
        Me.txt_PyTag.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_PyTag.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_PyTag.ListView = Nothing
        Me.txt_PyTag.Location = New System.Drawing.Point(123, 33)
        Me.txt_PyTag.MandatoryColor = System.Drawing.Color.LightYellow
        Me.txt_PyTag.MandatoryField = False
        Me.txt_PyTag.Max = 11230622!
        Me.txt_PyTag.Min = 0!
        Me.txt_PyTag.Name = "txt_PyTag"
        Me.txt_PyTag.OnEnterBackMoveFocus = False
        Me.txt_PyTag.OnLeftRightMoveFocus = False
        Me.txt_PyTag.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.WHOLE_NUMBER
        Me.txt_PyTag.RegularExpression = Nothing
        Me.txt_PyTag.RegularExpressionErrorMessage = Nothing
        Me.txt_PyTag.SearchColumnIndex = 0
        Me.txt_PyTag.ShowHelp = False
        Me.txt_PyTag.ShowMessage = False
        Me.txt_PyTag.Size = New System.Drawing.Size(181, 20)
        Me.txt_PyTag.TabIndex = 29
        Me.txt_PyTag.Text = "0"
        Me.txt_PyTag.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_PyTag.Visible = False
        '
        'Frm_AutoFilDetaill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(346, 369)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt_PyTag)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txt_AftrCol2)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.WebCombo1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txt_LblCol)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_Row)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_Col)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_AutoFilDetaill"
        Me.Text = "Auto Fill Detaill."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Col As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txt_LblCol As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Row As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_AftrCol2 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_PyTag As Microsoft.Web.WebUtil.WebTextBox
End Class
