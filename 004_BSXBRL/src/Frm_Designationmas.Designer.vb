<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Designationmas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Designationmas))
        Me.txt_Desiname = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lst_designation = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_add = New System.Windows.Forms.Button()
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_Desiname
        '
        Me.txt_Desiname.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.ProperCase
        Me.txt_Desiname.Backcolor = System.Drawing.SystemColors.Window
        Me.txt_Desiname.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_Desiname.ConnectToListView = False
        Me.txt_Desiname.CustomInputTypeString = Nothing
        Me.txt_Desiname.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_Desiname.EnterFocusColor = System.Drawing.Color.Azure
        Me.txt_Desiname.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Desiname.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Desiname.ForeColor = System.Drawing.Color.Black
        Me.txt_Desiname.HelpString = ""
        Me.txt_Desiname.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.All
        Me.txt_Desiname.IsValidated = False
        Me.txt_Desiname.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_Desiname.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_Desiname.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Desiname.ListView = Nothing
        Me.txt_Desiname.Location = New System.Drawing.Point(14, 53)
        Me.txt_Desiname.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.txt_Desiname.MandatoryField = False
        Me.txt_Desiname.Max = "0"
        Me.txt_Desiname.Min = "0"
        Me.txt_Desiname.Name = "txt_Desiname"
        Me.txt_Desiname.OnEnterBackMoveFocus = False
        Me.txt_Desiname.OnLeftRightMoveFocus = False
        Me.txt_Desiname.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Desiname.RegularExpression = Nothing
        Me.txt_Desiname.RegularExpressionErrorMessage = Nothing
        Me.txt_Desiname.SearchColumnIndex = 0
        Me.txt_Desiname.ShowHelp = False
        Me.txt_Desiname.ShowMessage = False
        Me.txt_Desiname.Size = New System.Drawing.Size(299, 20)
        Me.txt_Desiname.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Designation"
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.GradientPanel1.BorderColor = System.Drawing.Color.LightGray
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.Controls.Add(Me.Label20)
        Me.GradientPanel1.Controls.Add(Me.GroupBox2)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Small
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.WhiteSmoke
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.WhiteSmoke
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(612, 495)
        Me.GradientPanel1.TabIndex = 59
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(192, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Designation Master"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(169, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 13)
        Me.Label20.TabIndex = 60
        Me.Label20.Tag = ""
        Me.Label20.Text = "7"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lst_designation)
        Me.GroupBox2.Location = New System.Drawing.Point(173, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(431, 445)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'lst_designation
        '
        Me.lst_designation.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lst_designation.HideSelection = False
        Me.lst_designation.Location = New System.Drawing.Point(6, 8)
        Me.lst_designation.Name = "lst_designation"
        Me.lst_designation.Size = New System.Drawing.Size(414, 430)
        Me.lst_designation.TabIndex = 0
        Me.lst_designation.UseCompatibleStateImageBehavior = False
        Me.lst_designation.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        Me.ColumnHeader1.Width = 50
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Designation"
        Me.ColumnHeader2.Width = 280
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ID"
        Me.ColumnHeader3.Width = 80
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_add)
        Me.GroupBox1.Controls.Add(Me.txt_Desiname)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 445)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btn_add
        '
        Me.btn_add.Image = Global.BSXBRL.My.Resources.Resources.Btn3
        Me.btn_add.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_add.Location = New System.Drawing.Point(28, 97)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(87, 23)
        Me.btn_add.TabIndex = 2
        Me.btn_add.Text = "+ Add"
        Me.btn_add.UseVisualStyleBackColor = False
        '
        'Frm_Designationmas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 495)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Designationmas"
        Me.Text = "Designation Master"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txt_Desiname As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_designation As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
