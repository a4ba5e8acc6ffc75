<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ReportVars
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
        Dim ToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ReportVars))
        Me.grd_Var = New GenericDataGridView.GenericDataGridView(Me.components)
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.cmb_Dir = New WebControl.WebCombo()
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.RegionExtender1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        CType(Me.grd_Var, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grd_Var
        '
        Me.grd_Var.AllowUserToAddRows = False
        Me.grd_Var.AllowUserToDeleteRows = False
        Me.grd_Var.ChangeEscape = True
        Me.grd_Var.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd_Var.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.grd_Var.DataColumns = Nothing
        Me.grd_Var.DataColumnsTable = Nothing
        Me.grd_Var.DataConnection = Nothing
        Me.grd_Var.Location = New System.Drawing.Point(8, 55)
        Me.grd_Var.Name = "grd_Var"
        Me.grd_Var.Size = New System.Drawing.Size(468, 148)
        Me.grd_Var.TabIndex = 0
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(324, 211)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(71, 23)
        Me.btn_Save.TabIndex = 56
        Me.btn_Save.Text = "Ok"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(405, 211)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(71, 23)
        Me.btn_close.TabIndex = 57
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'cmb_Dir
        '
        Me.cmb_Dir.BackColor = System.Drawing.Color.White
        ToolTip1.BackColor = CType(-2147483624, Long)
        ToolTip1.Centered = False
        ToolTip1.DelayTime = 1000
        ToolTip1.ForeColor = CType(-2147483625, Long)
        ToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.NoIcon
        ToolTip1.PopupOnDemand = False
        ToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Balloon
        ToolTip1.TipFont = Nothing
        ToolTip1.TipText = Nothing
        ToolTip1.Title = Nothing
        ToolTip1.VisibleTime = 5000
        Me.cmb_Dir.BaloonToolTip = ToolTip1
        Me.cmb_Dir.EnterColor = System.Drawing.Color.White
        Me.cmb_Dir.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Dir.ForeColor = System.Drawing.Color.Black
        Me.cmb_Dir.FormattingEnabled = True
        Me.cmb_Dir.LeaveColor = System.Drawing.Color.White
        Me.cmb_Dir.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Dir.Location = New System.Drawing.Point(20, 89)
        Me.cmb_Dir.Name = "cmb_Dir"
        Me.cmb_Dir.Size = New System.Drawing.Size(440, 16)
        Me.cmb_Dir.TabIndex = 58
        Me.cmb_Dir.Text_Align = WebControl.WebCombo.MText_Align.Left
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.BackColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.WebCaptionForm1.ControlBox = False
        Me.WebCaptionForm1.Location = New System.Drawing.Point(4, 2)
        Me.WebCaptionForm1.MaximizeBox = False
        Me.WebCaptionForm1.MinimizeBox = False
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(484, 18)
        Me.WebCaptionForm1.TabIndex = 59
        '
        'RegionExtender1
        '
        Me.RegionExtender1.Form = Me
        Me.RegionExtender1.ShowFormAsRegion = False
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(95, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.WebGradientPanel1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.WebGradientPanel1.ColorTransparency = 0.2R
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Square
        Me.WebGradientPanel1.CurveRadius = 20
        Me.WebGradientPanel1.Gradient = CType(resources.GetObject("WebGradientPanel1.Gradient"), WebControlCS.RegionControl.GradientColor)
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.WebGradientPanel1.GradientOffset = 0R
        Me.WebGradientPanel1.Location = New System.Drawing.Point(-2, 20)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(491, 185)
        Me.WebGradientPanel1.TabIndex = 60
        '
        'Column1
        '
        Me.Column1.HeaderText = "ชื่อเงื่อนไข"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 120
        '
        'Column2
        '
        Me.Column2.HeaderText = "ลบ"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 120
        '
        'Column3
        '
        Me.Column3.HeaderText = "VarType"
        Me.Column3.Items.AddRange(New Object() {"Type1", "Type2", "Type3"})
        Me.Column3.Name = "Column3"
        '
        'frm_ReportVars
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(5.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 205)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.cmb_Dir)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.grd_Var)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_ReportVars"
        Me.Text = "ตัวแปรของรายงาน"
        CType(Me.grd_Var, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents cmb_Dir As WebControl.WebCombo
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents RegionExtender1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Public WithEvents grd_Var As GenericDataGridView.GenericDataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
End Class
