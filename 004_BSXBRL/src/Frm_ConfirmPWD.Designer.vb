<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ConfirmPWD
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
        Dim BaloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ConfirmPWD))
        Dim BaloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_uid = New Microsoft.Web.WebUtil.WebTextBox
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_ok = New System.Windows.Forms.Button
        Me.txt_pwd = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.DarkGray
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Continuous = False
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.Controls.Add(Me.txt_uid)
        Me.GradientPanel1.Controls.Add(Me.btn_cancel)
        Me.GradientPanel1.Controls.Add(Me.btn_ok)
        Me.GradientPanel1.Controls.Add(Me.txt_pwd)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(240, 198)
        Me.GradientPanel1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(37, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "帐号："
        '
        'txt_uid
        '
        Me.txt_uid.BackColor = System.Drawing.Color.White
        BaloonToolTip1.BackColor = CType(-2147483624, Long)
        BaloonToolTip1.Centered = False
        BaloonToolTip1.DelayTime = 500
        BaloonToolTip1.ForeColor = CType(-2147483625, Long)
        BaloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip1.PopupOnDemand = False
        BaloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip1.TipFont = New System.Drawing.Font("", 9.0!)
        BaloonToolTip1.TipText = Nothing
        BaloonToolTip1.Title = Nothing
        BaloonToolTip1.VisibleTime = 1500
        Me.txt_uid.BaloonToolTip = BaloonToolTip1
        Me.txt_uid.Centered = False
        Me.txt_uid.DecimalPlace = CType(0, Short)
        Me.txt_uid.EnterColor = System.Drawing.Color.White
        Me.txt_uid.EnterForeColor = System.Drawing.Color.Black
        Me.txt_uid.ForeColor = System.Drawing.Color.Black
        Me.txt_uid.LeaveColor = System.Drawing.Color.White
        Me.txt_uid.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_uid.ListView = Nothing
        Me.txt_uid.Location = New System.Drawing.Point(85, 56)
        Me.txt_uid.Max = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_uid.Min = New Decimal(New Integer() {0, 0, 0, Integer.MinValue})
        Me.txt_uid.Name = "txt_uid"
        Me.txt_uid.SearchColumnIndex = 0
        Me.txt_uid.Size = New System.Drawing.Size(123, 22)
        Me.txt_uid.TabIndex = 67
        Me.txt_uid.ToolTipBackColor = System.Drawing.Color.Black
        Me.txt_uid.ToolTipDelayTime = 1500
        Me.txt_uid.ToolTipFont = Nothing
        Me.txt_uid.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_uid.ToolTipVisibleTime = 1500
        '
        'btn_cancel
        '
        Me.btn_cancel.BackgroundImage = CType(resources.GetObject("btn_cancel.Image"), System.Drawing.Image)
        Me.btn_cancel.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_cancel.ForeColor = System.Drawing.Color.Black
        Me.btn_cancel.Image = Global.App.ImageResources.close_2
        Me.btn_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.Location = New System.Drawing.Point(131, 157)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(77, 26)
        Me.btn_cancel.TabIndex = 53
        Me.btn_cancel.Text = "取  消"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.BackgroundImage = CType(resources.GetObject("btn_ok.Image"), System.Drawing.Image)
        Me.btn_ok.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_ok.ForeColor = System.Drawing.Color.Black
        Me.btn_ok.Image = Global.App.ImageResources.Login001
        Me.btn_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ok.Location = New System.Drawing.Point(32, 157)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(77, 26)
        Me.btn_ok.TabIndex = 54
        Me.btn_ok.Text = "登  录"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'txt_pwd
        '
        Me.txt_pwd.BackColor = System.Drawing.Color.White
        BaloonToolTip2.BackColor = CType(-2147483624, Long)
        BaloonToolTip2.Centered = False
        BaloonToolTip2.DelayTime = 500
        BaloonToolTip2.ForeColor = CType(-2147483625, Long)
        BaloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        BaloonToolTip2.PopupOnDemand = False
        BaloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        BaloonToolTip2.TipFont = New System.Drawing.Font("", 9.0!)
        BaloonToolTip2.TipText = Nothing
        BaloonToolTip2.Title = Nothing
        BaloonToolTip2.VisibleTime = 1500
        Me.txt_pwd.BaloonToolTip = BaloonToolTip2
        Me.txt_pwd.Centered = False
        Me.txt_pwd.DecimalPlace = CType(0, Short)
        Me.txt_pwd.EnterColor = System.Drawing.Color.White
        Me.txt_pwd.EnterForeColor = System.Drawing.Color.Black
        Me.txt_pwd.ForeColor = System.Drawing.Color.Black
        Me.txt_pwd.LeaveColor = System.Drawing.Color.White
        Me.txt_pwd.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_pwd.ListView = Nothing
        Me.txt_pwd.Location = New System.Drawing.Point(85, 100)
        Me.txt_pwd.Max = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt_pwd.Min = New Decimal(New Integer() {0, 0, 0, Integer.MinValue})
        Me.txt_pwd.Name = "txt_pwd"
        Me.txt_pwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_pwd.SearchColumnIndex = 0
        Me.txt_pwd.Size = New System.Drawing.Size(123, 22)
        Me.txt_pwd.TabIndex = 65
        Me.txt_pwd.ToolTipBackColor = System.Drawing.Color.Black
        Me.txt_pwd.ToolTipDelayTime = 1500
        Me.txt_pwd.ToolTipFont = Nothing
        Me.txt_pwd.ToolTipForeColor = System.Drawing.Color.Black
        Me.txt_pwd.ToolTipVisibleTime = 1500
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(37, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "密码："
        '
        'Frm_ConfirmPWD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 198)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Frm_ConfirmPWD"
        Me.ShowInTaskbar = False
        Me.Text = "确认密码"
        Me.TopMost = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_uid As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents txt_pwd As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
