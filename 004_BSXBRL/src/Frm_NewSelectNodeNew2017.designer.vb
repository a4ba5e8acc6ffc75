<Global.Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()> _
Partial Class Frm_NewSelectNodeNew2017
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
        Dim WebBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_Path = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_DataType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clm_Role = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txt_Search = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.chk_Exactdatamatch = New System.Windows.Forms.CheckBox()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2, Me.clm_Path, Me.clm_DataType, Me.clm_Role, Me.ColumnHeader4})
        Me.ListView1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(8, 48)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(744, 432)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Label Name"
        Me.ColumnHeader1.Width = 250
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 2
        Me.ColumnHeader3.Text = "Document"
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = "Module"
        Me.ColumnHeader2.Width = 150
        '
        'clm_Path
        '
        Me.clm_Path.Text = "Path"
        Me.clm_Path.Width = 700
        '
        'clm_DataType
        '
        Me.clm_DataType.Text = "DataType"
        Me.clm_DataType.Width = 370
        '
        'clm_Role
        '
        Me.clm_Role.DisplayIndex = 6
        Me.clm_Role.Text = "Role"
        Me.clm_Role.Width = 130
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.DisplayIndex = 5
        Me.ColumnHeader4.Text = "Period Type"
        Me.ColumnHeader4.Width = 112
        '
        'txt_Search
        '
        Me.txt_Search.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.DIGIT
        Me.txt_Search.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Search.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_Search.ConnectToListView = False
        Me.txt_Search.CustomInputTypeString = Nothing
        Me.txt_Search.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_Search.EnterFocusColor = System.Drawing.Color.Blue
        Me.txt_Search.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Search.ForeColor = System.Drawing.Color.Black
        Me.txt_Search.HelpString = ""
        Me.txt_Search.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.NONE
        Me.txt_Search.IsValidated = False
        Me.txt_Search.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_Search.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_Search.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Search.ListView = Nothing
        Me.txt_Search.Location = New System.Drawing.Point(160, 16)
        Me.txt_Search.MandatoryColor = System.Drawing.Color.Pink
        Me.txt_Search.MandatoryField = False
        Me.txt_Search.Max = CType(999999999999999999D, Long)
        Me.txt_Search.Min = CType(0, Long)
        Me.txt_Search.Name = "txt_Search"
        Me.txt_Search.OnEnterBackMoveFocus = False
        Me.txt_Search.OnLeftRightMoveFocus = False
        Me.txt_Search.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.UPTO0DECIMAL
        Me.txt_Search.RegularExpression = Nothing
        Me.txt_Search.RegularExpressionErrorMessage = Nothing
        Me.txt_Search.SearchColumnIndex = 0
        Me.txt_Search.ShowHelp = False
        Me.txt_Search.ShowMessage = False
        Me.txt_Search.Size = New System.Drawing.Size(480, 24)
        Me.txt_Search.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Search :"
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.SystemColors.Window
        WebBalloonToolTip1.BackColor = CType(16777215, Long)
        WebBalloonToolTip1.Centered = False
        WebBalloonToolTip1.DelayTime = 100
        WebBalloonToolTip1.ForeColor = CType(0, Long)
        WebBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.LLInfoIcon
        WebBalloonToolTip1.PopupOnDemand = True
        WebBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        WebBalloonToolTip1.TipFont = Nothing
        WebBalloonToolTip1.TipText = Nothing
        WebBalloonToolTip1.Title = Nothing
        WebBalloonToolTip1.VisibleTime = 4000
        Me.WebCombo1.BaloonToolTip = WebBalloonToolTip1
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.Color.Blue
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.IsMandatory = False
        Me.WebCombo1.ItemHeight = 13
        Me.WebCombo1.LeaveColor = System.Drawing.SystemColors.Window
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(824, 16)
        Me.WebCombo1.MaxDropDownItems = 16
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(152, 22)
        Me.WebCombo1.TabIndex = 1
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        Me.WebCombo1.UseCustomRate = False
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.chk_Exactdatamatch)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.WebCombo1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rounded
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(128, 32)
        Me.GradientPanel1.TabIndex = 0
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.SystemColors.Control
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = True
        Me.FormCaption1.MinimizeBox = True
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(758, 39)
        Me.FormCaption1.TabIndex = 1
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'RowContextMenu
        '
        Me.RowContextMenu.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowContextMenu.Name = "ContextMenuStrip1"
        Me.RowContextMenu.Size = New System.Drawing.Size(61, 4)
        '
        'chk_Exactdatamatch
        '
        Me.chk_Exactdatamatch.AutoSize = True
        Me.chk_Exactdatamatch.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chk_Exactdatamatch.Location = New System.Drawing.Point(714, 18)
        Me.chk_Exactdatamatch.Name = "chk_Exactdatamatch"
        Me.chk_Exactdatamatch.Size = New System.Drawing.Size(102, 19)
        Me.chk_Exactdatamatch.TabIndex = 3
        Me.chk_Exactdatamatch.Text = "Exact match"
        Me.chk_Exactdatamatch.UseVisualStyleBackColor = True
        '
        'Frm_NewSelectNodeNew2017
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(758, 488)
        Me.Controls.Add(Me.txt_Search)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Frm_NewSelectNodeNew2017"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search"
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
    Friend WithEvents RowContextMenu As System.Windows.Forms.ContextMenuStrip
    Public WithEvents txt_Search As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents clm_DataType As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_Role As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chk_Exactdatamatch As System.Windows.Forms.CheckBox
End Class
