<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_NewSelectNode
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
        Dim BalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txt_Search = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(7, 99)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(427, 240)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Account_Name_Th"
        Me.ColumnHeader1.Width = 313
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 2
        Me.ColumnHeader3.Text = "Balance"
        Me.ColumnHeader3.Width = 122
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = "Item_Type"
        Me.ColumnHeader2.Width = 482
        '
        'txt_Search
        '
        Me.txt_Search.Location = New System.Drawing.Point(7, 41)
        Me.txt_Search.Name = "txt_Search"
        Me.txt_Search.Size = New System.Drawing.Size(227, 20)
        Me.txt_Search.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(227, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ค้นหา :"
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        BalloonToolTip1.BackColor = CType(-1073741833, Long)
        BalloonToolTip1.Centered = False
        BalloonToolTip1.DelayTime = 5000
        BalloonToolTip1.ForeColor = CType(-1073741830, Long)
        BalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.ttIconNone
        BalloonToolTip1.PopupOnDemand = False
        BalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttStyleStandard
        BalloonToolTip1.TipFont = Nothing
        BalloonToolTip1.TipText = Nothing
        BalloonToolTip1.Title = Nothing
        BalloonToolTip1.VisibleTime = 3000
        Me.WebCombo1.BaloonToolTip = BalloonToolTip1
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Empty
        Me.WebCombo1.ForeColor = System.Drawing.Color.Empty
        Me.WebCombo1.IntegralHeight = False
        Me.WebCombo1.ItemHeight = 14
        Me.WebCombo1.LeaveColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Empty
        Me.WebCombo1.Location = New System.Drawing.Point(240, 41)
        Me.WebCombo1.MaxDropDownItems = 20
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(194, 20)
        Me.WebCombo1.TabIndex = 1
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.GradientPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Rounded
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(7, 67)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(427, 27)
        Me.GradientPanel1.TabIndex = 57
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.FormCaption1.ControlBox = False
        Me.FormCaption1.Location = New System.Drawing.Point(13, 13)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(421, 21)
        Me.FormCaption1.TabIndex = 58
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Frm_NewSelectNode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(443, 348)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.WebCombo1)
        Me.Controls.Add(Me.txt_Search)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_NewSelectNode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "เลือก Node"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Public WithEvents txt_Search As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
End Class
