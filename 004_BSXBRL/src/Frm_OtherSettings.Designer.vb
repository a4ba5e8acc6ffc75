<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_OtherSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_OtherSettings))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Btn_Select = New System.Windows.Forms.Button()
        Me.txt_bac_location = New System.Windows.Forms.TextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_BackNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_BackYes = New System.Windows.Forms.RadioButton()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_LocNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_LocYes = New System.Windows.Forms.RadioButton()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_NewConNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_NewConYes = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_FootNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_FootYes = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LinkAdvanceSetting = New System.Windows.Forms.LinkLabel()
        Me.RadBtn_HMCA = New System.Windows.Forms.RadioButton()
        Me.RadBtn_HNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_HYes = New System.Windows.Forms.RadioButton()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_AddTanNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_AddTanYes = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_StrNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_StrYes = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_TAITANO = New System.Windows.Forms.RadioButton()
        Me.RadBtn_TAITAYes = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_INo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_IYes = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Radbtn_FNo = New System.Windows.Forms.RadioButton()
        Me.Radbtn_FYes = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_No = New System.Windows.Forms.RadioButton()
        Me.RadBtn_Yes = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.RadBtn_CloseGenNo = New System.Windows.Forms.RadioButton()
        Me.RadBtn_CloseGenYes = New System.Windows.Forms.RadioButton()
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.Transparent
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Location = New System.Drawing.Point(0, 0)
        Me.FormCaption1.MaximizeBox = True
        Me.FormCaption1.MinimizeBox = True
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(550, 33)
        Me.FormCaption1.TabIndex = 0
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.White
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GradientPanel1.Controls.Add(Me.Btn_Select)
        Me.GradientPanel1.Controls.Add(Me.txt_bac_location)
        Me.GradientPanel1.Controls.Add(Me.GroupBox12)
        Me.GradientPanel1.Controls.Add(Me.GroupBox10)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.btn_Save)
        Me.GradientPanel1.Controls.Add(Me.Label11)
        Me.GradientPanel1.Controls.Add(Me.Label12)
        Me.GradientPanel1.Controls.Add(Me.Label10)
        Me.GradientPanel1.Controls.Add(Me.GroupBox11)
        Me.GradientPanel1.Controls.Add(Me.GroupBox8)
        Me.GradientPanel1.Controls.Add(Me.GroupBox7)
        Me.GradientPanel1.Controls.Add(Me.Label8)
        Me.GradientPanel1.Controls.Add(Me.Label7)
        Me.GradientPanel1.Controls.Add(Me.GroupBox4)
        Me.GradientPanel1.Controls.Add(Me.GroupBox9)
        Me.GradientPanel1.Controls.Add(Me.GroupBox6)
        Me.GradientPanel1.Controls.Add(Me.GroupBox5)
        Me.GradientPanel1.Controls.Add(Me.GroupBox3)
        Me.GradientPanel1.Controls.Add(Me.Label4)
        Me.GradientPanel1.Controls.Add(Me.Label9)
        Me.GradientPanel1.Controls.Add(Me.Label6)
        Me.GradientPanel1.Controls.Add(Me.Label5)
        Me.GradientPanel1.Controls.Add(Me.Label3)
        Me.GradientPanel1.Controls.Add(Me.GroupBox2)
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Square
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.Transparent
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.Transparent
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.Location = New System.Drawing.Point(-1, 32)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(550, 640)
        Me.GradientPanel1.TabIndex = 108
        '
        'Btn_Select
        '
        Me.Btn_Select.Image = CType(resources.GetObject("Btn_Select.Image"), System.Drawing.Image)
        Me.Btn_Select.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Select.Location = New System.Drawing.Point(486, 508)
        Me.Btn_Select.Name = "Btn_Select"
        Me.Btn_Select.Size = New System.Drawing.Size(32, 25)
        Me.Btn_Select.TabIndex = 116
        Me.Btn_Select.Text = "..."
        Me.Btn_Select.UseVisualStyleBackColor = True
        '
        'txt_bac_location
        '
        Me.txt_bac_location.Location = New System.Drawing.Point(14, 509)
        Me.txt_bac_location.Name = "txt_bac_location"
        Me.txt_bac_location.ReadOnly = True
        Me.txt_bac_location.Size = New System.Drawing.Size(464, 20)
        Me.txt_bac_location.TabIndex = 115
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RadBtn_BackNo)
        Me.GroupBox10.Controls.Add(Me.RadBtn_BackYes)
        Me.GroupBox10.Location = New System.Drawing.Point(14, 455)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox10.TabIndex = 114
        Me.GroupBox10.TabStop = False
        '
        'RadBtn_BackNo
        '
        Me.RadBtn_BackNo.AutoSize = True
        Me.RadBtn_BackNo.Checked = True
        Me.RadBtn_BackNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_BackNo.Name = "RadBtn_BackNo"
        Me.RadBtn_BackNo.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_BackNo.TabIndex = 111
        Me.RadBtn_BackNo.TabStop = True
        Me.RadBtn_BackNo.Text = "0(Not Taken)"
        Me.RadBtn_BackNo.UseVisualStyleBackColor = True
        '
        'RadBtn_BackYes
        '
        Me.RadBtn_BackYes.AutoSize = True
        Me.RadBtn_BackYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_BackYes.Name = "RadBtn_BackYes"
        Me.RadBtn_BackYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_BackYes.TabIndex = 110
        Me.RadBtn_BackYes.Text = "1(Yes)"
        Me.RadBtn_BackYes.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Image = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Location = New System.Drawing.Point(435, 604)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(76, 25)
        Me.btn_Close.TabIndex = 113
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Image = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(347, 604)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(82, 25)
        Me.btn_Save.TabIndex = 112
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(14, 493)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(404, 13)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "Back up file Location :"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(14, 438)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(469, 13)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "Back up option:"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.RadBtn_LocNo)
        Me.GroupBox11.Controls.Add(Me.RadBtn_LocYes)
        Me.GroupBox11.Location = New System.Drawing.Point(14, 381)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox11.TabIndex = 101
        Me.GroupBox11.TabStop = False
        '
        'RadBtn_LocNo
        '
        Me.RadBtn_LocNo.AutoSize = True
        Me.RadBtn_LocNo.Checked = True
        Me.RadBtn_LocNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_LocNo.Name = "RadBtn_LocNo"
        Me.RadBtn_LocNo.Size = New System.Drawing.Size(95, 17)
        Me.RadBtn_LocNo.TabIndex = 111
        Me.RadBtn_LocNo.TabStop = True
        Me.RadBtn_LocNo.Text = "0(Not Taken)"
        Me.RadBtn_LocNo.UseVisualStyleBackColor = True
        '
        'RadBtn_LocYes
        '
        Me.RadBtn_LocYes.AutoSize = True
        Me.RadBtn_LocYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_LocYes.Name = "RadBtn_LocYes"
        Me.RadBtn_LocYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_LocYes.TabIndex = 110
        Me.RadBtn_LocYes.Text = "1(Yes)"
        Me.RadBtn_LocYes.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RadBtn_NewConNo)
        Me.GroupBox8.Controls.Add(Me.RadBtn_NewConYes)
        Me.GroupBox8.Location = New System.Drawing.Point(14, 318)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox8.TabIndex = 100
        Me.GroupBox8.TabStop = False
        '
        'RadBtn_NewConNo
        '
        Me.RadBtn_NewConNo.AutoSize = True
        Me.RadBtn_NewConNo.Checked = True
        Me.RadBtn_NewConNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_NewConNo.Name = "RadBtn_NewConNo"
        Me.RadBtn_NewConNo.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_NewConNo.TabIndex = 111
        Me.RadBtn_NewConNo.TabStop = True
        Me.RadBtn_NewConNo.Text = "0(Not Taken)"
        Me.RadBtn_NewConNo.UseVisualStyleBackColor = True
        '
        'RadBtn_NewConYes
        '
        Me.RadBtn_NewConYes.AutoSize = True
        Me.RadBtn_NewConYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_NewConYes.Name = "RadBtn_NewConYes"
        Me.RadBtn_NewConYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_NewConYes.TabIndex = 110
        Me.RadBtn_NewConYes.Text = "1(Yes)"
        Me.RadBtn_NewConYes.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RadBtn_FootNo)
        Me.GroupBox7.Controls.Add(Me.RadBtn_FootYes)
        Me.GroupBox7.Location = New System.Drawing.Point(14, 272)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox7.TabIndex = 99
        Me.GroupBox7.TabStop = False
        '
        'RadBtn_FootNo
        '
        Me.RadBtn_FootNo.AutoSize = True
        Me.RadBtn_FootNo.Checked = True
        Me.RadBtn_FootNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_FootNo.Name = "RadBtn_FootNo"
        Me.RadBtn_FootNo.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_FootNo.TabIndex = 111
        Me.RadBtn_FootNo.TabStop = True
        Me.RadBtn_FootNo.Text = "0(Not Taken)"
        Me.RadBtn_FootNo.UseVisualStyleBackColor = True
        '
        'RadBtn_FootYes
        '
        Me.RadBtn_FootYes.AutoSize = True
        Me.RadBtn_FootYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_FootYes.Name = "RadBtn_FootYes"
        Me.RadBtn_FootYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_FootYes.TabIndex = 110
        Me.RadBtn_FootYes.Text = "1(Yes)"
        Me.RadBtn_FootYes.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(14, 362)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(469, 13)
        Me.Label8.TabIndex = 98
        Me.Label8.Text = "New Context (Units Dimension) : "
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(14, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(469, 13)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "Footnotes:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LinkAdvanceSetting)
        Me.GroupBox4.Controls.Add(Me.RadBtn_HMCA)
        Me.GroupBox4.Controls.Add(Me.RadBtn_HNo)
        Me.GroupBox4.Controls.Add(Me.RadBtn_HYes)
        Me.GroupBox4.Location = New System.Drawing.Point(14, 204)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox4.TabIndex = 95
        Me.GroupBox4.TabStop = False
        '
        'LinkAdvanceSetting
        '
        Me.LinkAdvanceSetting.AutoSize = True
        Me.LinkAdvanceSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkAdvanceSetting.Location = New System.Drawing.Point(278, -1)
        Me.LinkAdvanceSetting.Name = "LinkAdvanceSetting"
        Me.LinkAdvanceSetting.Size = New System.Drawing.Size(101, 23)
        Me.LinkAdvanceSetting.TabIndex = 122
        Me.LinkAdvanceSetting.TabStop = True
        Me.LinkAdvanceSetting.Text = "Advance Setting"
        Me.LinkAdvanceSetting.Visible = False
        '
        'RadBtn_HMCA
        '
        Me.RadBtn_HMCA.AutoSize = True
        Me.RadBtn_HMCA.Location = New System.Drawing.Point(295, 16)
        Me.RadBtn_HMCA.Name = "RadBtn_HMCA"
        Me.RadBtn_HMCA.Size = New System.Drawing.Size(216, 17)
        Me.RadBtn_HMCA.TabIndex = 116
        Me.RadBtn_HMCA.Text = "3(HC After LC -Multiple Context Ref )"
        Me.RadBtn_HMCA.UseVisualStyleBackColor = True
        '
        'RadBtn_HNo
        '
        Me.RadBtn_HNo.AutoSize = True
        Me.RadBtn_HNo.Checked = True
        Me.RadBtn_HNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_HNo.Name = "RadBtn_HNo"
        Me.RadBtn_HNo.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_HNo.TabIndex = 111
        Me.RadBtn_HNo.TabStop = True
        Me.RadBtn_HNo.Text = "0(Not Taken)"
        Me.RadBtn_HNo.UseVisualStyleBackColor = True
        '
        'RadBtn_HYes
        '
        Me.RadBtn_HYes.AutoSize = True
        Me.RadBtn_HYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_HYes.Name = "RadBtn_HYes"
        Me.RadBtn_HYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_HYes.TabIndex = 110
        Me.RadBtn_HYes.Text = "1(Yes)"
        Me.RadBtn_HYes.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.RadBtn_AddTanNo)
        Me.GroupBox9.Controls.Add(Me.RadBtn_AddTanYes)
        Me.GroupBox9.Location = New System.Drawing.Point(14, 135)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox9.TabIndex = 94
        Me.GroupBox9.TabStop = False
        '
        'RadBtn_AddTanNo
        '
        Me.RadBtn_AddTanNo.AutoSize = True
        Me.RadBtn_AddTanNo.Checked = True
        Me.RadBtn_AddTanNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_AddTanNo.Name = "RadBtn_AddTanNo"
        Me.RadBtn_AddTanNo.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_AddTanNo.TabIndex = 111
        Me.RadBtn_AddTanNo.TabStop = True
        Me.RadBtn_AddTanNo.Text = "0(Not Taken)"
        Me.RadBtn_AddTanNo.UseVisualStyleBackColor = True
        '
        'RadBtn_AddTanYes
        '
        Me.RadBtn_AddTanYes.AutoSize = True
        Me.RadBtn_AddTanYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_AddTanYes.Name = "RadBtn_AddTanYes"
        Me.RadBtn_AddTanYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_AddTanYes.TabIndex = 110
        Me.RadBtn_AddTanYes.Text = "1(Yes)"
        Me.RadBtn_AddTanYes.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadBtn_StrNo)
        Me.GroupBox6.Controls.Add(Me.RadBtn_StrYes)
        Me.GroupBox6.Location = New System.Drawing.Point(14, 90)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox6.TabIndex = 93
        Me.GroupBox6.TabStop = False
        '
        'RadBtn_StrNo
        '
        Me.RadBtn_StrNo.AutoSize = True
        Me.RadBtn_StrNo.Checked = True
        Me.RadBtn_StrNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_StrNo.Name = "RadBtn_StrNo"
        Me.RadBtn_StrNo.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_StrNo.TabIndex = 111
        Me.RadBtn_StrNo.TabStop = True
        Me.RadBtn_StrNo.Text = "0(Not Taken)"
        Me.RadBtn_StrNo.UseVisualStyleBackColor = True
        '
        'RadBtn_StrYes
        '
        Me.RadBtn_StrYes.AutoSize = True
        Me.RadBtn_StrYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_StrYes.Name = "RadBtn_StrYes"
        Me.RadBtn_StrYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_StrYes.TabIndex = 110
        Me.RadBtn_StrYes.Text = "1(Yes)"
        Me.RadBtn_StrYes.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadBtn_TAITANO)
        Me.GroupBox5.Controls.Add(Me.RadBtn_TAITAYes)
        Me.GroupBox5.Location = New System.Drawing.Point(14, 45)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox5.TabIndex = 92
        Me.GroupBox5.TabStop = False
        '
        'RadBtn_TAITANO
        '
        Me.RadBtn_TAITANO.AutoSize = True
        Me.RadBtn_TAITANO.Checked = True
        Me.RadBtn_TAITANO.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_TAITANO.Name = "RadBtn_TAITANO"
        Me.RadBtn_TAITANO.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_TAITANO.TabIndex = 111
        Me.RadBtn_TAITANO.TabStop = True
        Me.RadBtn_TAITANO.Text = "0(Not Taken)"
        Me.RadBtn_TAITANO.UseVisualStyleBackColor = True
        '
        'RadBtn_TAITAYes
        '
        Me.RadBtn_TAITAYes.AutoSize = True
        Me.RadBtn_TAITAYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_TAITAYes.Name = "RadBtn_TAITAYes"
        Me.RadBtn_TAITAYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_TAITAYes.TabIndex = 110
        Me.RadBtn_TAITAYes.Text = "1(Yes)"
        Me.RadBtn_TAITAYes.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadBtn_INo)
        Me.GroupBox3.Controls.Add(Me.RadBtn_IYes)
        Me.GroupBox3.Location = New System.Drawing.Point(391, -4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(156, 46)
        Me.GroupBox3.TabIndex = 91
        Me.GroupBox3.TabStop = False
        '
        'RadBtn_INo
        '
        Me.RadBtn_INo.AutoSize = True
        Me.RadBtn_INo.Checked = True
        Me.RadBtn_INo.Location = New System.Drawing.Point(53, 16)
        Me.RadBtn_INo.Name = "RadBtn_INo"
        Me.RadBtn_INo.Size = New System.Drawing.Size(101, 17)
        Me.RadBtn_INo.TabIndex = 111
        Me.RadBtn_INo.TabStop = True
        Me.RadBtn_INo.Text = "0(Not Taken)"
        Me.RadBtn_INo.UseVisualStyleBackColor = True
        '
        'RadBtn_IYes
        '
        Me.RadBtn_IYes.AutoSize = True
        Me.RadBtn_IYes.Location = New System.Drawing.Point(-2, 16)
        Me.RadBtn_IYes.Name = "RadBtn_IYes"
        Me.RadBtn_IYes.Size = New System.Drawing.Size(53, 17)
        Me.RadBtn_IYes.TabIndex = 110
        Me.RadBtn_IYes.Text = "1(Yes)"
        Me.RadBtn_IYes.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(222, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(174, 13)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Read Ixbrl:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(469, 13)
        Me.Label9.TabIndex = 77
        Me.Label9.Text = "Heading/Unit Head/SubLine Head:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(14, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(469, 13)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "Structure Tag:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(14, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(469, 13)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Taita/Text Present :"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(391, -13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(141, 13)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "Read Both Format:"
        Me.Label3.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Radbtn_FNo)
        Me.GroupBox2.Controls.Add(Me.Radbtn_FYes)
        Me.GroupBox2.Location = New System.Drawing.Point(176, 184)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(198, 46)
        Me.GroupBox2.TabIndex = 85
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Visible = False
        '
        'Radbtn_FNo
        '
        Me.Radbtn_FNo.AutoSize = True
        Me.Radbtn_FNo.Checked = True
        Me.Radbtn_FNo.Location = New System.Drawing.Point(6, 16)
        Me.Radbtn_FNo.Name = "Radbtn_FNo"
        Me.Radbtn_FNo.Size = New System.Drawing.Size(95, 17)
        Me.Radbtn_FNo.TabIndex = 111
        Me.Radbtn_FNo.TabStop = True
        Me.Radbtn_FNo.Text = "0(Not Taken)"
        Me.Radbtn_FNo.UseVisualStyleBackColor = True
        '
        'Radbtn_FYes
        '
        Me.Radbtn_FYes.AutoSize = True
        Me.Radbtn_FYes.Location = New System.Drawing.Point(-3, 16)
        Me.Radbtn_FYes.Name = "Radbtn_FYes"
        Me.Radbtn_FYes.Size = New System.Drawing.Size(146, 17)
        Me.Radbtn_FYes.TabIndex = 110
        Me.Radbtn_FYes.Text = "1(Yes)"
        Me.Radbtn_FYes.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 233)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(304, 13)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Head Class:"
        Me.Label2.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadBtn_No)
        Me.GroupBox1.Controls.Add(Me.RadBtn_Yes)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(202, 46)
        Me.GroupBox1.TabIndex = 81
        Me.GroupBox1.TabStop = False
        '
        'RadBtn_No
        '
        Me.RadBtn_No.AutoSize = True
        Me.RadBtn_No.Checked = True
        Me.RadBtn_No.Location = New System.Drawing.Point(56, 16)
        Me.RadBtn_No.Name = "RadBtn_No"
        Me.RadBtn_No.Size = New System.Drawing.Size(105, 17)
        Me.RadBtn_No.TabIndex = 111
        Me.RadBtn_No.TabStop = True
        Me.RadBtn_No.Text = "0(Not Taken)"
        Me.RadBtn_No.UseVisualStyleBackColor = True
        '
        'RadBtn_Yes
        '
        Me.RadBtn_Yes.AutoSize = True
        Me.RadBtn_Yes.Location = New System.Drawing.Point(-3, 16)
        Me.RadBtn_Yes.Name = "RadBtn_Yes"
        Me.RadBtn_Yes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_Yes.TabIndex = 110
        Me.RadBtn_Yes.Text = "1(Yes)"
        Me.RadBtn_Yes.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Modern No. 20", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, -20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(174, 13)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "Header"
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(14, 538)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(299, 13)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "Close General Information after processing"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.RadBtn_CloseGenNo)
        Me.GroupBox12.Controls.Add(Me.RadBtn_CloseGenYes)
        Me.GroupBox12.Location = New System.Drawing.Point(14, 551)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(534, 46)
        Me.GroupBox12.TabIndex = 121
        Me.GroupBox12.TabStop = False
        '
        'RadBtn_CloseGenNo
        '
        Me.RadBtn_CloseGenNo.AutoSize = True
        Me.RadBtn_CloseGenNo.Location = New System.Drawing.Point(155, 16)
        Me.RadBtn_CloseGenNo.Name = "RadBtn_CloseGenNo"
        Me.RadBtn_CloseGenNo.Size = New System.Drawing.Size(98, 17)
        Me.RadBtn_CloseGenNo.TabIndex = 111
        Me.RadBtn_CloseGenNo.Text = "0(Not Taken)"
        Me.RadBtn_CloseGenNo.UseVisualStyleBackColor = True
        '
        'RadBtn_CloseGenYes
        '
        Me.RadBtn_CloseGenYes.AutoSize = True
        Me.RadBtn_CloseGenYes.Checked = True
        Me.RadBtn_CloseGenYes.Location = New System.Drawing.Point(3, 16)
        Me.RadBtn_CloseGenYes.Name = "RadBtn_CloseGenYes"
        Me.RadBtn_CloseGenYes.Size = New System.Drawing.Size(146, 17)
        Me.RadBtn_CloseGenYes.TabIndex = 110
        Me.RadBtn_CloseGenYes.TabStop = True
        Me.RadBtn_CloseGenYes.Text = "1(Yes)"
        Me.RadBtn_CloseGenYes.UseVisualStyleBackColor = True
        '
        'Frm_OtherSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(549, 672)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "Frm_OtherSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm_OtherSettings"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_No As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Radbtn_FNo As System.Windows.Forms.RadioButton
    Friend WithEvents Radbtn_FYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_INo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_IYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_HNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_HYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_TAITANO As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_TAITAYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_StrNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_StrYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_FootNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_FootYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_NewConNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_NewConYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_AddTanNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_AddTanYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RadBtn_HMCA As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_LocNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_LocYes As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_BackNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_BackYes As System.Windows.Forms.RadioButton
    Friend WithEvents Btn_Select As System.Windows.Forms.Button
    Friend WithEvents txt_bac_location As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LinkAdvanceSetting As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents RadBtn_CloseGenNo As System.Windows.Forms.RadioButton
    Friend WithEvents RadBtn_CloseGenYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
