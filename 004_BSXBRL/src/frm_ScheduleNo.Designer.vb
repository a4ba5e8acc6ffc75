<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ScheduleNo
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
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.txt_Schedule = New Microsoft.Web.WebUtil.WebTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.OnlyOutLine
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.SystemColors.ButtonFace
        Me.GradientPanel1.Gradient.Start = System.Drawing.SystemColors.ButtonFace
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(226, 126)
        Me.GradientPanel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_Close)
        Me.GroupBox1.Controls.Add(Me.btn_Save)
        Me.GroupBox1.Controls.Add(Me.txt_Schedule)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(218, 121)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(147, 88)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(59, 23)
        Me.btn_Close.TabIndex = 20
        Me.btn_Close.Text = "Cancel"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(82, 88)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(59, 23)
        Me.btn_Save.TabIndex = 19
        Me.btn_Save.Text = "OK"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'txt_Schedule
        '
        Me.txt_Schedule.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_Schedule.Backcolor = System.Drawing.SystemColors.Window
        Me.txt_Schedule.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_Schedule.ConnectToListView = False
        Me.txt_Schedule.CustomInputTypeString = Nothing
        Me.txt_Schedule.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_Schedule.EnterFocusColor = System.Drawing.Color.Linen
        Me.txt_Schedule.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Schedule.ForeColor = System.Drawing.Color.Black
        Me.txt_Schedule.HelpString = ""
        Me.txt_Schedule.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.OnlyAlpha
        Me.txt_Schedule.IsValidated = False
        Me.txt_Schedule.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_Schedule.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_Schedule.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Schedule.ListView = Nothing
        Me.txt_Schedule.Location = New System.Drawing.Point(13, 47)
        Me.txt_Schedule.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_Schedule.MandatoryField = False
        Me.txt_Schedule.Max = CType(0, Long)
        Me.txt_Schedule.Min = CType(0, Long)
        Me.txt_Schedule.Name = "txt_Schedule"
        Me.txt_Schedule.OnEnterBackMoveFocus = False
        Me.txt_Schedule.OnLeftRightMoveFocus = False
        Me.txt_Schedule.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.Zero
        Me.txt_Schedule.RegularExpression = Nothing
        Me.txt_Schedule.RegularExpressionErrorMessage = Nothing
        Me.txt_Schedule.SearchColumnIndex = 0
        Me.txt_Schedule.ShowHelp = False
        Me.txt_Schedule.ShowMessage = False
        Me.txt_Schedule.Size = New System.Drawing.Size(193, 20)
        Me.txt_Schedule.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Schedule"
        '
        'frm_ScheduleNo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(226, 126)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_ScheduleNo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frm_ScheduleNo"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents txt_Schedule As Microsoft.Web.WebUtil.WebTextBox
End Class
