<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Property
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
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Lbl_TagWeight = New System.Windows.Forms.Label()
        Me.txt_Desc = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lbl_PeriodType = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_BalanceType = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_DataType = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_NameSpace = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.lbl_StdLabel = New System.Windows.Forms.Label()
        Me.GradientPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.Label9)
        Me.GradientPanel1.Controls.Add(Me.PictureBox1)
        Me.GradientPanel1.Controls.Add(Me.GroupBox2)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.None
        Me.GradientPanel1.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.White
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(417, 542)
        Me.GradientPanel1.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(2, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "[th_Property]"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = Global.BSXBRL.My.Resources.Resources.close_1
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(400, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(11, 11)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Lbl_TagWeight)
        Me.GroupBox2.Controls.Add(Me.txt_Desc)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Lbl_PeriodType)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lbl_BalanceType)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.lbl_DataType)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lbl_NameSpace)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(10, 179)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(394, 158)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(230, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(101, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "[th_TagWeight] :"
        '
        'Lbl_TagWeight
        '
        Me.Lbl_TagWeight.AutoSize = True
        Me.Lbl_TagWeight.Location = New System.Drawing.Point(335, 18)
        Me.Lbl_TagWeight.Name = "Lbl_TagWeight"
        Me.Lbl_TagWeight.Size = New System.Drawing.Size(24, 13)
        Me.Lbl_TagWeight.TabIndex = 2
        Me.Lbl_TagWeight.Text = " Tag"
        '
        'txt_Desc
        '
        Me.txt_Desc.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_Desc.Backcolor = System.Drawing.Color.White
        Me.txt_Desc.Backcolor1 = System.Drawing.Color.White
        Me.txt_Desc.ConnectToListView = False
        Me.txt_Desc.CustomInputTypeString = Nothing
        Me.txt_Desc.DisplayOnly = False
        Me.txt_Desc.EnterColor = System.Drawing.Color.White
        Me.txt_Desc.EnterFocusColor = System.Drawing.Color.Beige
        Me.txt_Desc.EnterForeColor = System.Drawing.Color.Empty
        Me.txt_Desc.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Desc.Forecolor = System.Drawing.Color.Black
        Me.txt_Desc.HelpString = ""
        Me.txt_Desc.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.ANY
        Me.txt_Desc.IsValidated = False
        Me.txt_Desc.LeaveColor = System.Drawing.Color.White
        Me.txt_Desc.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Desc.LeaveForeColor = System.Drawing.Color.Empty
        Me.txt_Desc.ListView = Nothing
        Me.txt_Desc.Location = New System.Drawing.Point(126, 130)
        Me.txt_Desc.MandatoryColor = System.Drawing.Color.Beige
        Me.txt_Desc.MandatoryField = False
        Me.txt_Desc.Max = ""
        Me.txt_Desc.Min = ""
        Me.txt_Desc.Multiline = True
        Me.txt_Desc.Name = "txt_Desc"
        Me.txt_Desc.OnEnterBackMoveFocus = True
        Me.txt_Desc.OnLeftRightMoveFocus = True
        Me.txt_Desc.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.ZERO
        Me.txt_Desc.Readonly = True
        Me.txt_Desc.RegularExpression = Nothing
        Me.txt_Desc.RegularExpressionErrorMessage = Nothing
        Me.txt_Desc.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txt_Desc.SearchColumnIndex = 0
        Me.txt_Desc.ShowHelp = True
        Me.txt_Desc.ShowMessage = True
        Me.txt_Desc.Size = New System.Drawing.Size(258, 21)
        Me.txt_Desc.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "[th_Description] :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(230, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "[th_PeriodType] :"
        '
        'Lbl_PeriodType
        '
        Me.Lbl_PeriodType.AutoSize = True
        Me.Lbl_PeriodType.Location = New System.Drawing.Point(335, 46)
        Me.Lbl_PeriodType.Name = "Lbl_PeriodType"
        Me.Lbl_PeriodType.Size = New System.Drawing.Size(24, 13)
        Me.Lbl_PeriodType.TabIndex = 9
        Me.Lbl_PeriodType.Text = " Tag"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "[th_MDLLabel]  : "
        '
        'lbl_BalanceType
        '
        Me.lbl_BalanceType.AutoSize = True
        Me.lbl_BalanceType.Location = New System.Drawing.Point(107, 62)
        Me.lbl_BalanceType.Name = "lbl_BalanceType"
        Me.lbl_BalanceType.Size = New System.Drawing.Size(24, 13)
        Me.lbl_BalanceType.TabIndex = 7
        Me.lbl_BalanceType.Text = " Tag"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "[th_Datatype] :"
        '
        'lbl_DataType
        '
        Me.lbl_DataType.AutoSize = True
        Me.lbl_DataType.Location = New System.Drawing.Point(107, 90)
        Me.lbl_DataType.Name = "lbl_DataType"
        Me.lbl_DataType.Size = New System.Drawing.Size(24, 13)
        Me.lbl_DataType.TabIndex = 5
        Me.lbl_DataType.Text = " Tag"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "[th_NameSpace] :"
        '
        'lbl_NameSpace
        '
        Me.lbl_NameSpace.AutoSize = True
        Me.lbl_NameSpace.Location = New System.Drawing.Point(114, 18)
        Me.lbl_NameSpace.Name = "lbl_NameSpace"
        Me.lbl_NameSpace.Size = New System.Drawing.Size(24, 13)
        Me.lbl_NameSpace.TabIndex = 2
        Me.lbl_NameSpace.Text = " Tag"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lbl_Name)
        Me.GroupBox1.Controls.Add(Me.lbl_StdLabel)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial Unicode MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(395, 93)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "[th_ElementID] :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "[th_StdLabel] :"
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.Location = New System.Drawing.Point(114, 18)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(24, 13)
        Me.lbl_Name.TabIndex = 2
        Me.lbl_Name.Text = " Tag"
        '
        'lbl_StdLabel
        '
        Me.lbl_StdLabel.AutoSize = True
        Me.lbl_StdLabel.Location = New System.Drawing.Point(114, 62)
        Me.lbl_StdLabel.Name = "lbl_StdLabel"
        Me.lbl_StdLabel.Size = New System.Drawing.Size(24, 13)
        Me.lbl_StdLabel.TabIndex = 0
        Me.lbl_StdLabel.Text = " Tag"
        '
        'Frm_Property
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(417, 542)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "Frm_Property"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Property"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Lbl_PeriodType As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_BalanceType As System.Windows.Forms.Label
    Friend WithEvents lbl_DataType As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_NameSpace As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_StdLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents txt_Desc As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Lbl_TagWeight As System.Windows.Forms.Label
End Class
