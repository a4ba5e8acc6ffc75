<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_NewSelectNode2013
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
        Me.components = New System.ComponentModel.Container()
        Dim Balo As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_Path = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txt_Search = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.cm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2, Me.clm_Path})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(9, 65)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(468, 169)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Label"
        Me.ColumnHeader1.Width = 193
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 2
        Me.ColumnHeader3.Text = "Account Sub Category"
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = "Name"
        Me.ColumnHeader2.Width = 110
        '
        'clm_Path
        '
        Me.clm_Path.Text = "Path"
        Me.clm_Path.Width = 0
        '
        'txt_Search
        '
        Me.txt_Search.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.Nurmal_Text
        Me.txt_Search.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Search.Backcolor1 = System.Drawing.Color.WhiteSmoke
        Me.txt_Search.ConnectToListView = False
        Me.txt_Search.CustomInputTypeString = Nothing
        Me.txt_Search.EnterColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Search.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_Search.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Search.ForeColor = System.Drawing.Color.Black
        Me.txt_Search.HelpString = ""
        Me.txt_Search.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.InputText
        Me.txt_Search.IsValidated = True
        Me.txt_Search.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Search.LeaveFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Search.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Search.ListView = Nothing
        Me.txt_Search.Location = New System.Drawing.Point(118, 38)
        Me.txt_Search.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_Search.MandatoryField = True
        Me.txt_Search.Max = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_Search.Min = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_Search.Name = "txt_Search"
        Me.txt_Search.OnEnterBackMoveFocus = True
        Me.txt_Search.OnLeftRightMoveFocus = True
        Me.txt_Search.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.PRECISION_2
        Me.txt_Search.RegularExpression = Nothing
        Me.txt_Search.RegularExpressionErrorMessage = Nothing
        Me.txt_Search.SearchColumnIndex = 0
        Me.txt_Search.ShowHelp = False
        Me.txt_Search.ShowMessage = True
        Me.txt_Search.Size = New System.Drawing.Size(151, 20)
        Me.txt_Search.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Search Label:"
        Me.Label1.Visible = False
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.WhiteSmoke
        Balo.BackColor = CType(0, Long)
        Balo.Centered = False
        Balo.DelayTime = 500
        Balo.ForeColor = CType(0, Long)
        Balo.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        Balo.PopupOnDemand = False
        Balo.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        Balo.TipFont = Nothing
        Balo.TipText = Nothing
        Balo.Title = Nothing
        Balo.VisibleTime = 2000
        Me.WebCombo1.BaloonToolTip = Balo
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.Color.Yellow
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.ItemHeight = 13
        Me.WebCombo1.LeaveColor = System.Drawing.Color.WhiteSmoke
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(350, 0)
        Me.WebCombo1.MaxDropDownItems = 20
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(38, 21)
        Me.WebCombo1.TabIndex = 27
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Center
        Me.WebCombo1.Visible = False
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.DarkGray
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(485, 303)
        Me.GradientPanel1.TabIndex = 28
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.Transparent
        Me.FormCaption1.ControlBox = False
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(485, 30)
        Me.FormCaption1.TabIndex = 29
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = False
        '
        'cm
        '
        Me.cm.Name = "cm"
        Me.cm.Size = New System.Drawing.Size(164, 4)
        '
        'Frm_NewSelectNode2013
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 303)
        Me.Controls.Add(Me.txt_Search)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.WebCombo1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_NewSelectNode2013"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Item"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents clm_Path As System.Windows.Forms.ColumnHeader
    Friend WithEvents cm As System.Windows.Forms.ContextMenuStrip
    Public WithEvents txt_Search As Microsoft.Web.WebUtil.WebTextBox
End Class
