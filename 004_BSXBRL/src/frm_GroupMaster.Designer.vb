<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_GroupMaster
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.trv_Grps = New System.Windows.Forms.TreeView()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_Under = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_DName = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lst_Grps = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.cmb = New WebControl.WebCombo()
        Me.btn_close = New FormContCS.vButton()
        Me.Btn_save = New FormContCS.vButton()
        Me.btn_delete = New FormContCS.vButton()
        Me.WebGradientPanel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'trv_Grps
        '
        Me.trv_Grps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv_Grps.Location = New System.Drawing.Point(0, 0)
        Me.trv_Grps.Name = "trv_Grps"
        Me.trv_Grps.Size = New System.Drawing.Size(230, 404)
        Me.trv_Grps.TabIndex = 0
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.SteelBlue
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebGradientPanel1.Controls.Add(Me.SplitContainer1)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rounded
        Me.WebGradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebGradientPanel1.Gradient.End = System.Drawing.Color.AliceBlue
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.Color.MediumBlue
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WebGradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(700, 450)
        Me.WebGradientPanel1.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(698, 448)
        Me.SplitContainer1.SplitterDistance = 40
        Me.SplitContainer1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Group Master"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.trv_Grps)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer2.Size = New System.Drawing.Size(698, 404)
        Me.SplitContainer2.SplitterDistance = 230
        Me.SplitContainer2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_Under)
        Me.GroupBox1.Controls.Add(Me.txt_DName)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lst_Grps)
        Me.GroupBox1.Controls.Add(Me.cmb)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.Btn_save)
        Me.GroupBox1.Controls.Add(Me.btn_delete)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 404)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "Details"
        '
        'txt_Under
        '
        Me.txt_Under.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_Under.BackColor = System.Drawing.Color.White
        Me.txt_Under.Backcolor1 = System.Drawing.Color.White
        Me.txt_Under.ConnectToListView = False
        Me.txt_Under.CustomInputTypeString = Nothing
        Me.txt_Under.EnterColor = System.Drawing.Color.White
        Me.txt_Under.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_Under.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Under.ForeColor = System.Drawing.Color.Black
        Me.txt_Under.HelpString = ""
        Me.txt_Under.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.None
        Me.txt_Under.IsValidated = False
        Me.txt_Under.LeaveColor = System.Drawing.Color.White
        Me.txt_Under.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Under.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Under.ListView = Nothing
        Me.txt_Under.Location = New System.Drawing.Point(130, 67)
        Me.txt_Under.MandatoryColor = System.Drawing.Color.Red
        Me.txt_Under.MandatoryField = True
        Me.txt_Under.Max = 0.0R
        Me.txt_Under.Min = 0.0R
        Me.txt_Under.Name = "txt_Under"
        Me.txt_Under.OnEnterBackMoveFocus = True
        Me.txt_Under.OnLeftRightMoveFocus = False
        Me.txt_Under.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Under.RegularExpression = Nothing
        Me.txt_Under.RegularExpressionErrorMessage = Nothing
        Me.txt_Under.SearchColumnIndex = 0
        Me.txt_Under.ShowHelp = False
        Me.txt_Under.ShowMessage = False
        Me.txt_Under.Size = New System.Drawing.Size(300, 22)
        Me.txt_Under.TabIndex = 1
        '
        'txt_DName
        '
        Me.txt_DName.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_DName.BackColor = System.Drawing.Color.White
        Me.txt_DName.Backcolor1 = System.Drawing.Color.White
        Me.txt_DName.ConnectToListView = False
        Me.txt_DName.CustomInputTypeString = Nothing
        Me.txt_DName.EnterColor = System.Drawing.Color.White
        Me.txt_DName.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_DName.EnterForeColor = System.Drawing.Color.Black
        Me.txt_DName.ForeColor = System.Drawing.Color.Black
        Me.txt_DName.HelpString = ""
        Me.txt_DName.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.None
        Me.txt_DName.IsValidated = False
        Me.txt_DName.LeaveColor = System.Drawing.Color.White
        Me.txt_DName.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_DName.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_DName.ListView = Nothing
        Me.txt_DName.Location = New System.Drawing.Point(130, 32)
        Me.txt_DName.MandatoryColor = System.Drawing.Color.Red
        Me.txt_DName.MandatoryField = True
        Me.txt_DName.Max = 0.0R
        Me.txt_DName.Min = 0.0R
        Me.txt_DName.Name = "txt_DName"
        Me.txt_DName.OnEnterBackMoveFocus = True
        Me.txt_DName.OnLeftRightMoveFocus = False
        Me.txt_DName.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_DName.RegularExpression = Nothing
        Me.txt_DName.RegularExpressionErrorMessage = Nothing
        Me.txt_DName.SearchColumnIndex = 0
        Me.txt_DName.ShowHelp = False
        Me.txt_DName.ShowMessage = False
        Me.txt_DName.Size = New System.Drawing.Size(300, 22)
        Me.txt_DName.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Under"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Master Name"
        '
        'lst_Grps
        '
        Me.lst_Grps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lst_Grps.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_Grps.FullRowSelect = True
        Me.lst_Grps.HideSelection = False
        Me.lst_Grps.Location = New System.Drawing.Point(130, 89)
        Me.lst_Grps.Name = "lst_Grps"
        Me.lst_Grps.Size = New System.Drawing.Size(300, 150)
        Me.lst_Grps.TabIndex = 2
        Me.lst_Grps.UseCompatibleStateImageBehavior = False
        Me.lst_Grps.View = System.Windows.Forms.View.Details
        Me.lst_Grps.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 280
        '
        'cmb
        '
        Me.cmb.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = CType(-2147483624, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 500
        CBalloonToolTip1.ForeColor = CType(-2147483625, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.None
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 2000
        Me.cmb.BaloonToolTip = CBalloonToolTip1
        Me.cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb.EnterColor = System.Drawing.Color.LightYellow
        Me.cmb.EnterForeColor = System.Drawing.Color.Black
        Me.cmb.ForeColor = System.Drawing.Color.Black
        Me.cmb.FormattingEnabled = True
        Me.cmb.Items.AddRange(New Object() {"Type 1", "Type 2", "Type 3", "Type 4", "Type 5"})
        Me.cmb.LeaveColor = System.Drawing.Color.White
        Me.cmb.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb.Location = New System.Drawing.Point(130, 102)
        Me.cmb.Name = "cmb"
        Me.cmb.Size = New System.Drawing.Size(300, 23)
        Me.cmb.TabIndex = 3
        Me.cmb.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'btn_close
        '
        Me.btn_close.AllowAnimations = True
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.ControlsTheme = FormContCS.CONTROLS_THEME.OFFICE2010BLUE
        Me.btn_close.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.Image = ImageResources.close_2
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(330, 260)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.RoundedCornersMask = CType(15, Byte)
        Me.btn_close.RoundedCornersRadius = 0
        Me.btn_close.Size = New System.Drawing.Size(95, 32)
        Me.btn_close.TabIndex = 6
        Me.btn_close.Text = "&Close"
        Me.btn_close.UseVisualStyleBackColor = False
        '
        'Btn_save
        '
        Me.Btn_save.AllowAnimations = True
        Me.Btn_save.BackColor = System.Drawing.Color.Transparent
        Me.Btn_save.ControlsTheme = FormContCS.CONTROLS_THEME.OFFICE2010BLUE
        Me.Btn_save.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_save.Image = ImageResources.save
        Me.Btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_save.Location = New System.Drawing.Point(130, 260)
        Me.Btn_save.Name = "Btn_save"
        Me.Btn_save.RoundedCornersMask = CType(15, Byte)
        Me.Btn_save.RoundedCornersRadius = 0
        Me.Btn_save.Size = New System.Drawing.Size(95, 32)
        Me.Btn_save.TabIndex = 4
        Me.Btn_save.Text = "Ne&w"
        Me.Btn_save.UseVisualStyleBackColor = False
        '
        'btn_delete
        '
        Me.btn_delete.AllowAnimations = True
        Me.btn_delete.BackColor = System.Drawing.Color.Transparent
        Me.btn_delete.ControlsTheme = FormContCS.CONTROLS_THEME.OFFICE2010BLUE
        Me.btn_delete.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete.Location = New System.Drawing.Point(230, 260)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.RoundedCornersMask = CType(15, Byte)
        Me.btn_delete.RoundedCornersRadius = 0
        Me.btn_delete.Size = New System.Drawing.Size(95, 32)
        Me.btn_delete.TabIndex = 5
        Me.btn_delete.Text = "&Delete"
        Me.btn_delete.UseVisualStyleBackColor = False
        Me.btn_delete.Visible = False
        '
        'frm_GroupMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 450)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.Name = "frm_GroupMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Group Master"
        Me.WebGradientPanel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents trv_Grps As System.Windows.Forms.TreeView
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Under As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DName As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lst_Grps As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_close As FormContCS.vButton
    Friend WithEvents Btn_save As FormContCS.vButton
    Friend WithEvents cmb As WebControl.WebCombo
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_delete As FormContCS.vButton
End Class
