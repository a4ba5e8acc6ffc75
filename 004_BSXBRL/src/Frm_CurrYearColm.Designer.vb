<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_CurrYearColm
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ToolTip_Popup1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CurrYearColm))
        Me.GradientPanel2 = New WebControlCS.RegionControl.WebGradientPanel
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm
        Me.Button1 = New System.Windows.Forms.Button
        Me.txt_colnum = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.excelobj = New AxOWC11.AxSpreadsheet
        Me.GradientPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.excelobj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GradientPanel2
        '
        Me.GradientPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel2.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel2.Controls.Add(Me.Button1)
        Me.GradientPanel2.Controls.Add(Me.txt_colnum)
        Me.GradientPanel2.Controls.Add(Me.Label2)
        Me.GradientPanel2.Controls.Add(Me.Label1)
        Me.GradientPanel2.Controls.Add(Me.GroupBox1)
        Me.GradientPanel2.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.GradientPanel2.Gradient.End = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel2.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GradientPanel2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel2.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel2.Name = "GradientPanel2"
        Me.GradientPanel2.Size = New System.Drawing.Size(834, 711)
        Me.GradientPanel2.TabIndex = 1
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = True
        Me.FormCaption1.MinimizeBox = True
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(834, 27)
        Me.FormCaption1.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft JhengHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(47, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 28)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "確定"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txt_colnum
        '
        Me.txt_colnum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_colnum.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ToolTip_Popup1.BackColor = CType(16777215, Long)
        ToolTip_Popup1.Centered = False
        ToolTip_Popup1.DelayTime = 0
        ToolTip_Popup1.ForeColor = CType(0, Long)
        ToolTip_Popup1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.Info
        ToolTip_Popup1.PopupOnDemand = False
        ToolTip_Popup1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.Style_Balloon_Shadow
        ToolTip_Popup1.TipFont = New System.Drawing.Font("新細明體", 9.0!)
        ToolTip_Popup1.TipText = Nothing
        ToolTip_Popup1.Title = Nothing
        ToolTip_Popup1.VisibleTime = 4500
        Me.txt_colnum.EnterColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_colnum.EnterForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_colnum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_colnum.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_colnum.LeaveForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_colnum.ListView = Nothing
        Me.txt_colnum.Location = New System.Drawing.Point(267, 27)
        Me.txt_colnum.Max = "2010"
        Me.txt_colnum.Min = "0"
        Me.txt_colnum.Name = "txt_colnum"
        Me.txt_colnum.SearchColumnIndex = 1
        Me.txt_colnum.Size = New System.Drawing.Size(100, 27)
        Me.txt_colnum.TabIndex = 9
        Me.txt_colnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft JhengHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(16, Byte), Integer), CType(CType(7, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(192, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 23)
        Me.Label2.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(223, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "請輸入注入的數值 （如：2010年輸入2010）"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.excelobj)
        Me.GroupBox1.Location = New System.Drawing.Point(22, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(788, 450)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'excelobj
        '
        Me.excelobj.DataSource = Nothing
        Me.excelobj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.excelobj.Enabled = True
        Me.excelobj.Location = New System.Drawing.Point(3, 17)
        Me.excelobj.Name = "excelobj"
        Me.excelobj.OcxState = CType(resources.GetObject("excelobj.OcxState"), System.Windows.Forms.AxHost.State)
        Me.excelobj.Size = New System.Drawing.Size(782, 430)
        Me.excelobj.TabIndex = 4
        '
        'Frm_CurrYearColm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 711)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "Frm_CurrYearColm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GradientPanel2.ResumeLayout(False)
        Me.GradientPanel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.excelobj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel2 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txt_colnum As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents excelobj As AxOWC11.AxSpreadsheet
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
End Class
