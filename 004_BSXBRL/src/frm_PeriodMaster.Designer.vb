<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PeriodMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PeriodMaster))
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_clear = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.lst_Prds = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dte_PreTo = New System.Windows.Forms.DateTimePicker()
        Me.dte_CurrTo = New System.Windows.Forms.DateTimePicker()
        Me.dte_PreFrm = New System.Windows.Forms.DateTimePicker()
        Me.dte_CurrFrm = New System.Windows.Forms.DateTimePicker()
        Me.txt_PeriodAlias = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.RegionExtender1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.WebGradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.Gray
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebGradientPanel1.Controls.Add(Me.btn_Close)
        Me.WebGradientPanel1.Controls.Add(Me.btn_clear)
        Me.WebGradientPanel1.Controls.Add(Me.btn_Save)
        Me.WebGradientPanel1.Controls.Add(Me.lst_Prds)
        Me.WebGradientPanel1.Controls.Add(Me.Label8)
        Me.WebGradientPanel1.Controls.Add(Me.dte_PreTo)
        Me.WebGradientPanel1.Controls.Add(Me.dte_CurrTo)
        Me.WebGradientPanel1.Controls.Add(Me.dte_PreFrm)
        Me.WebGradientPanel1.Controls.Add(Me.dte_CurrFrm)
        Me.WebGradientPanel1.Controls.Add(Me.txt_PeriodAlias)
        Me.WebGradientPanel1.Controls.Add(Me.Label7)
        Me.WebGradientPanel1.Controls.Add(Me.Label5)
        Me.WebGradientPanel1.Controls.Add(Me.Label3)
        Me.WebGradientPanel1.Controls.Add(Me.Label6)
        Me.WebGradientPanel1.Controls.Add(Me.Label4)
        Me.WebGradientPanel1.Controls.Add(Me.Label2)
        Me.WebGradientPanel1.Controls.Add(Me.Label1)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Regular
        Me.WebGradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.Color.White
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.WebGradientPanel1.Location = New System.Drawing.Point(1, 34)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(291, 320)
        Me.WebGradientPanel1.TabIndex = 0
        '
        'btn_Close
        '
        Me.btn_Close.Image = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btn_Close.Location = New System.Drawing.Point(216, 281)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(67, 32)
        Me.btn_Close.TabIndex = 92
        Me.btn_Close.Text = "ปิด"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_clear
        '
        Me.btn_clear.Image = CType(resources.GetObject("btn_clear.Image"), System.Drawing.Image)
        Me.btn_clear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btn_clear.Location = New System.Drawing.Point(65, 281)
        Me.btn_clear.Name = "btn_clear"
        Me.btn_clear.Size = New System.Drawing.Size(56, 32)
        Me.btn_clear.TabIndex = 91
        Me.btn_clear.Text = "เริ่มใหม่"
        Me.btn_clear.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Image = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(5, 281)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(56, 32)
        Me.btn_Save.TabIndex = 90
        Me.btn_Save.Text = "บันทึก"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'lst_Prds
        '
        Me.lst_Prds.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lst_Prds.Location = New System.Drawing.Point(7, 143)
        Me.lst_Prds.Name = "lst_Prds"
        Me.lst_Prds.Size = New System.Drawing.Size(279, 133)
        Me.lst_Prds.TabIndex = 89
        Me.lst_Prds.UseCompatibleStateImageBehavior = False
        Me.lst_Prds.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ALIAS"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ปัจจุบัน จาก"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ปัจจุบัน ถึง"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "ก่อน จาก"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "ก่อน ถึง"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "ALIAS"
        Me.ColumnHeader6.Width = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(7, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Period Master"
        '
        'dte_PreTo
        '
        Me.dte_PreTo.Location = New System.Drawing.Point(69, 95)
        Me.dte_PreTo.Name = "dte_PreTo"
        Me.dte_PreTo.Size = New System.Drawing.Size(130, 20)
        Me.dte_PreTo.TabIndex = 87
        '
        'dte_CurrTo
        '
        Me.dte_CurrTo.Location = New System.Drawing.Point(69, 47)
        Me.dte_CurrTo.Name = "dte_CurrTo"
        Me.dte_CurrTo.Size = New System.Drawing.Size(130, 20)
        Me.dte_CurrTo.TabIndex = 86
        '
        'dte_PreFrm
        '
        Me.dte_PreFrm.Location = New System.Drawing.Point(149, 71)
        Me.dte_PreFrm.Name = "dte_PreFrm"
        Me.dte_PreFrm.Size = New System.Drawing.Size(130, 20)
        Me.dte_PreFrm.TabIndex = 85
        '
        'dte_CurrFrm
        '
        Me.dte_CurrFrm.Location = New System.Drawing.Point(149, 23)
        Me.dte_CurrFrm.Name = "dte_CurrFrm"
        Me.dte_CurrFrm.Size = New System.Drawing.Size(130, 20)
        Me.dte_CurrFrm.TabIndex = 84
        '
        'txt_PeriodAlias
        '
        Me.txt_PeriodAlias.BackColor = System.Drawing.SystemColors.ControlLight
        CBalloonToolTip1.BackColor = CType(-2147483624, Long)
        CBalloonToolTip1.Centered = True
        CBalloonToolTip1.DelayTime = 300
        CBalloonToolTip1.ForeColor = CType(-2147483625, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = New System.Drawing.Font("ms sans serif", 8.0!)
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 10000
        Me.txt_PeriodAlias.BaloonToolTip = CBalloonToolTip1
        Me.txt_PeriodAlias.Centered = True
        Me.txt_PeriodAlias.DecimalPlace = CType(0, Short)
        Me.txt_PeriodAlias.EnterColor = System.Drawing.SystemColors.ControlLight
        Me.txt_PeriodAlias.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_PeriodAlias.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_PeriodAlias.LeaveColor = System.Drawing.SystemColors.ControlLight
        Me.txt_PeriodAlias.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_PeriodAlias.ListView = Nothing
        Me.txt_PeriodAlias.Location = New System.Drawing.Point(113, 2)
        Me.txt_PeriodAlias.Max = CType(0, Long)
        Me.txt_PeriodAlias.Min = CType(0, Long)
        Me.txt_PeriodAlias.Name = "txt_PeriodAlias"
        Me.txt_PeriodAlias.SearchColumnIndex = 0
        Me.txt_PeriodAlias.Size = New System.Drawing.Size(154, 20)
        Me.txt_PeriodAlias.TabIndex = 83
        Me.txt_PeriodAlias.ToolTipBackColor = System.Drawing.SystemColors.Info
        Me.txt_PeriodAlias.ToolTipDelayTime = 300
        Me.txt_PeriodAlias.ToolTipFont = New System.Drawing.Font("ms sans serif", 8.0!)
        Me.txt_PeriodAlias.ToolTipForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_PeriodAlias.ToolTipVisibleTime = 10000
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 17)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "ถึง"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 17)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "ถึง"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(7, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "ก่อน จาก"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(128, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 17)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "ถึง"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(128, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "ถึง"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(7, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ปัจจุบัน จาก"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "ALIAS"
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.BackColor = System.Drawing.Color.White
        Me.WebCaptionForm1.ControlBox = True
        Me.WebCaptionForm1.Location = New System.Drawing.Point(1, 1)
        Me.WebCaptionForm1.MaximizeBox = False
        Me.WebCaptionForm1.MinimizeBox = False
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(291, 35)
        Me.WebCaptionForm1.TabIndex = 1
        '
        'RegionExtender1
        '
        Me.RegionExtender1.Form = Me
        Me.RegionExtender1.ShowFormAsRegion = True
        '
        'frm_PeriodMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1418, 588)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_PeriodMaster"
        Me.Text = "Period Master"
        Me.WebGradientPanel1.ResumeLayout(False)
        Me.WebGradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents lst_Prds As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dte_PreTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dte_CurrTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dte_PreFrm As System.Windows.Forms.DateTimePicker
    Friend WithEvents dte_CurrFrm As System.Windows.Forms.DateTimePicker
    Friend WithEvents txt_PeriodAlias As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents RegionExtender1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents btn_clear As System.Windows.Forms.Button
End Class
