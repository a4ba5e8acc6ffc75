<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SelectYear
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SelectYear))
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Ok = New System.Windows.Forms.Button()
        Me.cmb_Year = New WebControl.WebCombo()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.Azure
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = True
        Me.FormCaption1.MinimizeBox = True
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(585, 30)
        Me.FormCaption1.TabIndex = 1
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.SteelBlue
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.btn_Ok)
        Me.GradientPanel1.Controls.Add(Me.cmb_Year)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rounded
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.Azure
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.Azure
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 29)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(585, 105)
        Me.GradientPanel1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(130, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Select Year"
        '
        'btn_Close
        '
        Me.btn_Close.Image = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Close.Location = New System.Drawing.Point(203, 75)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(105, 22)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Button1"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Ok
        '
        Me.btn_Ok.Image = CType(resources.GetObject("btn_Ok.Image"), System.Drawing.Image)
        Me.btn_Ok.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Ok.Location = New System.Drawing.Point(19, 75)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(105, 22)
        Me.btn_Ok.TabIndex = 0
        Me.btn_Ok.Text = "Button2"
        Me.btn_Ok.UseVisualStyleBackColor = True
        '
        'cmb_Year
        '
        Me.cmb_Year.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 500
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 2000
        Me.cmb_Year.BaloonToolTip = CBalloonToolTip1
        Me.cmb_Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Year.EnterColor = System.Drawing.Color.PaleGreen
        Me.cmb_Year.EnterForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_Year.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Year.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_Year.FormattingEnabled = True
        Me.cmb_Year.Items.AddRange(New Object() {"2017", "2016", "2015", "2014", "2013", "2012", "2011", "2010", "2009", "2008", "2007", "2006", "2005", "2004", "2003", "2002"})
        Me.cmb_Year.LeaveColor = System.Drawing.Color.White
        Me.cmb_Year.LeaveForeColor = System.Drawing.SystemColors.ControlText
        Me.cmb_Year.Location = New System.Drawing.Point(350, 41)
        Me.cmb_Year.Name = "cmb_Year"
        Me.cmb_Year.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Year.TabIndex = 0
        Me.cmb_Year.Text_Align = WebControl.WebCombo.MText_Align.Center
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Frm_SelectYear
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 134)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Frm_SelectYear"
        Me.Text = ""
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Ok As System.Windows.Forms.Button
    Friend WithEvents cmb_Year As WebControl.WebCombo
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
