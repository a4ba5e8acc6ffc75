<Global.Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()> _
Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' _components holds only non-control components such as TT_Sheet; child controls are
        ' disposed through the Controls tree by the base call.
        If disposing Then
            ' _components is assigned only at the start of InitializeComponents, so it is Nothing
            ' if that method never ran; the check keeps Dispose from throwing in that case.
            If Not (_components Is Nothing) Then
                ' Disposing the container also disposes TT_Sheet, the one component created with
                ' _components as its container.
                _components.Dispose()
            End If
        End If
        ' This must run even when disposing is False, so the base class can release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponents()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FillTouple))
        Me.TT_Sheet = New System.Windows.Forms.ToolTip(Me._components)
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ExcelObj = New AxOWC11.AxSpreadsheet()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Chk_monet = New System.Windows.Forms.CheckBox()
        Me.Btn_FillDir = New System.Windows.Forms.Button()
        Me.grp_year = New System.Windows.Forms.GroupBox()
        Me.cmb_year = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lbl_Monetory = New System.Windows.Forms.Label()
        Me.Bt_Export = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.IdLabel = New System.Windows.Forms.Label()
        Me.GradientPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grp_year.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        'TT_Sheet
        Me.TT_Sheet.AutoPopDelay = CType(resources.GetObject("TT_Sheet.AutoPopDelay"), Integer)
        Me.TT_Sheet.InitialDelay = CType(resources.GetObject("TT_Sheet.InitialDelay"), Integer)
        Me.TT_Sheet.IsBalloon = CBool(resources.GetObject("TT_Sheet.IsBalloon"))
        Me.TT_Sheet.ReshowDelay = CType(resources.GetObject("TT_Sheet.ReshowDelay"), Integer)
        'GradientPanel1
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = CType(resources.GetObject("GradientPanel1.BorderStyle"), System.Windows.Forms.BorderStyle)
        Me.GradientPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.GradientPanel1.Controls.Add(Me.IdLabel)
        Me.GradientPanel1.CornerType = CType(resources.GetObject("GradientPanel1.CornerType"), WebControlCS.RegionControl.CornerType)
        Me.GradientPanel1.Dock = CType(resources.GetObject("GradientPanel1.Dock"), System.Windows.Forms.DockStyle)
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.LightSteelBlue
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GradientPanel1.GradientMode = CType(resources.GetObject("GradientPanel1.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.GradientPanel1.Location = CType(resources.GetObject("GradientPanel1.Location"), System.Drawing.Point)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = CType(resources.GetObject("GradientPanel1.Size"), System.Drawing.Size)
        Me.GradientPanel1.TabIndex = 0
        'TableLayoutPanel1
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, CType(resources.GetObject("TableLayoutPanel1.ColumnStyles"), Single)))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 1, 1)
        Me.TableLayoutPanel1.Dock = CType(resources.GetObject("TableLayoutPanel1.Dock"), System.Windows.Forms.DockStyle)
        Me.TableLayoutPanel1.Location = CType(resources.GetObject("TableLayoutPanel1.Location"), System.Drawing.Point)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, CType(resources.GetObject("TableLayoutPanel1.RowStyles"), Single)))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, CType(resources.GetObject("TableLayoutPanel1.RowStyles1"), Single)))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, CType(resources.GetObject("TableLayoutPanel1.RowStyles2"), Single)))
        Me.TableLayoutPanel1.Size = CType(resources.GetObject("TableLayoutPanel1.Size"), System.Drawing.Size)
        Me.TableLayoutPanel1.TabIndex = 3
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.ExcelObj)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Dock = CType(resources.GetObject("GroupBox4.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox4.Location = CType(resources.GetObject("GroupBox4.Location"), System.Drawing.Point)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = CType(resources.GetObject("GroupBox4.Size"), System.Drawing.Size)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = CType(resources.GetObject("GroupBox4.TabStop"), Boolean)
        'ExcelObj
        Me.ExcelObj.DataSource = Nothing
        Me.ExcelObj.Dock = CType(resources.GetObject("ExcelObj.Dock"), System.Windows.Forms.DockStyle)
        Me.ExcelObj.Enabled = CType(resources.GetObject("ExcelObj.Enabled"), Boolean)
        Me.ExcelObj.Location = CType(resources.GetObject("ExcelObj.Location"), System.Drawing.Point)
        Me.ExcelObj.Name = "ExcelObj"
        Me.ExcelObj.OcxState = CType(resources.GetObject("ExcelObj.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ExcelObj.Size = CType(resources.GetObject("ExcelObj.Size"), System.Drawing.Size)
        Me.ExcelObj.TabIndex = 0
        'Label2
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BorderStyle = CType(resources.GetObject("Label2.BorderStyle"), System.Windows.Forms.BorderStyle)
        Me.Label2.Font = New System.Drawing.Font(CType(resources.GetObject("Label2.Font"), String), CType(resources.GetObject("Label2.Font1"), Single), CType(resources.GetObject("Label2.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("Label2.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("Label2.Font4"), Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Label2"
        Me.Label2.UseCompatibleTextRendering = CType(resources.GetObject("Label2.UseCompatibleTextRendering"), Boolean)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.Chk_monet)
        Me.GroupBox2.Controls.Add(Me.Btn_FillDir)
        Me.GroupBox2.Controls.Add(Me.grp_year)
        Me.GroupBox2.Controls.Add(Me.lbl_Name)
        Me.GroupBox2.Dock = CType(resources.GetObject("GroupBox2.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox2.Location = CType(resources.GetObject("GroupBox2.Location"), System.Drawing.Point)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = CType(resources.GetObject("GroupBox2.Size"), System.Drawing.Size)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = CType(resources.GetObject("GroupBox2.TabStop"), Boolean)
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.CategoryCombo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = CType(resources.GetObject("GroupBox1.Location"), System.Drawing.Point)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = CType(resources.GetObject("GroupBox1.Size"), System.Drawing.Size)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = CType(resources.GetObject("GroupBox1.TabStop"), Boolean)
        Me.GroupBox1.Visible = CType(resources.GetObject("GroupBox1.Visible"), Boolean)
        'CategoryCombo
        Me.CategoryCombo.Location = CType(resources.GetObject("cmb.Location"), System.Drawing.Point)
        Me.CategoryCombo.Name = "cmb"
        Me.CategoryCombo.Size = CType(resources.GetObject("cmb.Size"), System.Drawing.Size)
        Me.CategoryCombo.TabIndex = 12
        'Label1
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Font = New System.Drawing.Font(CType(resources.GetObject("Label1.Font"), String), CType(resources.GetObject("Label1.Font1"), Single), CType(resources.GetObject("Label1.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("Label1.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("Label1.Font4"), Byte))
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = CType(resources.GetObject("Label1.Text"), String)
        'Chk_monet
        Me.Chk_monet.AutoSize = CType(resources.GetObject("Chk_monet.AutoSize"), Boolean)
        Me.Chk_monet.Location = CType(resources.GetObject("Chk_monet.Location"), System.Drawing.Point)
        Me.Chk_monet.Name = "Chk_monet"
        Me.Chk_monet.Size = CType(resources.GetObject("Chk_monet.Size"), System.Drawing.Size)
        Me.Chk_monet.TabIndex = 7
        Me.Chk_monet.Text = CType(resources.GetObject("Chk_monet.Text"), String)
        Me.Chk_monet.UseVisualStyleBackColor = CType(resources.GetObject("Chk_monet.UseVisualStyleBackColor"), Boolean)
        Me.Chk_monet.Visible = CType(resources.GetObject("Chk_monet.Visible"), Boolean)
        'Btn_FillDir
        Me.Btn_FillDir.Font = New System.Drawing.Font(CType(resources.GetObject("Btn_FillDir.Font"), String), CType(resources.GetObject("Btn_FillDir.Font1"), Single), CType(resources.GetObject("Btn_FillDir.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("Btn_FillDir.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("Btn_FillDir.Font4"), Byte))
        Me.Btn_FillDir.Location = CType(resources.GetObject("Btn_FillDir.Location"), System.Drawing.Point)
        Me.Btn_FillDir.Name = "Btn_FillDir"
        Me.Btn_FillDir.Size = CType(resources.GetObject("Btn_FillDir.Size"), System.Drawing.Size)
        Me.Btn_FillDir.TabIndex = 2
        Me.Btn_FillDir.Text = CType(resources.GetObject("Btn_FillDir.Text"), String)
        Me.Btn_FillDir.UseVisualStyleBackColor = CType(resources.GetObject("Btn_FillDir.UseVisualStyleBackColor"), Boolean)
        'grp_year
        Me.grp_year.Controls.Add(Me.cmb_year)
        Me.grp_year.Controls.Add(Me.Label3)
        Me.grp_year.Location = CType(resources.GetObject("grp_year.Location"), System.Drawing.Point)
        Me.grp_year.Name = "grp_year"
        Me.grp_year.Size = CType(resources.GetObject("grp_year.Size"), System.Drawing.Size)
        Me.grp_year.TabIndex = 9
        Me.grp_year.TabStop = CType(resources.GetObject("grp_year.TabStop"), Boolean)
        'cmb_year
        Me.cmb_year.Enabled = CType(resources.GetObject("cmb_year.Enabled"), Boolean)
        Me.cmb_year.Location = CType(resources.GetObject("cmb_year.Location"), System.Drawing.Point)
        Me.cmb_year.Name = "cmb_year"
        Me.cmb_year.Size = CType(resources.GetObject("cmb_year.Size"), System.Drawing.Size)
        Me.cmb_year.TabIndex = 7
        'Label3
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.Font = New System.Drawing.Font(CType(resources.GetObject("Label3.Font"), String), CType(resources.GetObject("Label3.Font1"), Single), CType(resources.GetObject("Label3.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("Label3.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("Label3.Font4"), Byte))
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = CType(resources.GetObject("Label3.Text"), String)
        'lbl_Name
        Me.lbl_Name.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Name.Font = New System.Drawing.Font(CType(resources.GetObject("lbl_Name.Font"), String), CType(resources.GetObject("lbl_Name.Font1"), Single), CType(resources.GetObject("lbl_Name.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("lbl_Name.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("lbl_Name.Font4"), Byte))
        Me.lbl_Name.Location = CType(resources.GetObject("lbl_Name.Location"), System.Drawing.Point)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = CType(resources.GetObject("lbl_Name.Size"), System.Drawing.Size)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = CType(resources.GetObject("lbl_Name.Text"), String)
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.lbl_Monetory)
        Me.GroupBox3.Controls.Add(Me.Bt_Export)
        Me.GroupBox3.Controls.Add(Me.btn_Save)
        Me.GroupBox3.Controls.Add(Me.btn_Close)
        Me.GroupBox3.Dock = CType(resources.GetObject("GroupBox3.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox3.Font = New System.Drawing.Font(CType(resources.GetObject("GroupBox3.Font"), String), CType(resources.GetObject("GroupBox3.Font1"), Single), CType(resources.GetObject("GroupBox3.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("GroupBox3.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("GroupBox3.Font4"), Byte))
        Me.GroupBox3.Location = CType(resources.GetObject("GroupBox3.Location"), System.Drawing.Point)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = CType(resources.GetObject("GroupBox3.Size"), System.Drawing.Size)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = CType(resources.GetObject("GroupBox3.TabStop"), Boolean)
        'lbl_Monetory
        Me.lbl_Monetory.AutoSize = CType(resources.GetObject("lbl_Monetory.AutoSize"), Boolean)
        Me.lbl_Monetory.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Monetory.Font = New System.Drawing.Font(CType(resources.GetObject("lbl_Monetory.Font"), String), CType(resources.GetObject("lbl_Monetory.Font1"), Single), CType(resources.GetObject("lbl_Monetory.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("lbl_Monetory.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("lbl_Monetory.Font4"), Byte))
        Me.lbl_Monetory.ForeColor = CType(resources.GetObject("lbl_Monetory.ForeColor"), System.Drawing.Color)
        Me.lbl_Monetory.Location = CType(resources.GetObject("lbl_Monetory.Location"), System.Drawing.Point)
        Me.lbl_Monetory.Name = "lbl_Monetory"
        Me.lbl_Monetory.Size = CType(resources.GetObject("lbl_Monetory.Size"), System.Drawing.Size)
        Me.lbl_Monetory.TabIndex = 17
        Me.lbl_Monetory.Text = CType(resources.GetObject("lbl_Monetory.Text"), String)
        'Bt_Export
        Me.Bt_Export.Font = New System.Drawing.Font(CType(resources.GetObject("Bt_Export.Font"), String), CType(resources.GetObject("Bt_Export.Font1"), Single), CType(resources.GetObject("Bt_Export.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("Bt_Export.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("Bt_Export.Font4"), Byte))
        Me.Bt_Export.Image = Global.BSXBRL.My.Resources.Resources.export
        Me.Bt_Export.ImageAlign = CType(resources.GetObject("Bt_Export.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Bt_Export.Location = CType(resources.GetObject("Bt_Export.Location"), System.Drawing.Point)
        Me.Bt_Export.Name = "Bt_Export"
        Me.Bt_Export.Size = CType(resources.GetObject("Bt_Export.Size"), System.Drawing.Size)
        Me.Bt_Export.TabIndex = 2
        Me.Bt_Export.Text = CType(resources.GetObject("Bt_Export.Text"), String)
        Me.Bt_Export.TextAlign = CType(resources.GetObject("Bt_Export.TextAlign"), System.Drawing.ContentAlignment)
        Me.Bt_Export.UseVisualStyleBackColor = CType(resources.GetObject("Bt_Export.UseVisualStyleBackColor"), Boolean)
        'btn_Save
        Me.btn_Save.Font = New System.Drawing.Font(CType(resources.GetObject("btn_Save.Font"), String), CType(resources.GetObject("btn_Save.Font1"), Single), CType(resources.GetObject("btn_Save.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("btn_Save.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("btn_Save.Font4"), Byte))
        Me.btn_Save.Image = Global.BSXBRL.My.Resources.Resources.save
        Me.btn_Save.ImageAlign = CType(resources.GetObject("btn_Save.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btn_Save.Location = CType(resources.GetObject("btn_Save.Location"), System.Drawing.Point)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = CType(resources.GetObject("btn_Save.Size"), System.Drawing.Size)
        Me.btn_Save.TabIndex = 0
        Me.btn_Save.Text = CType(resources.GetObject("btn_Save.Text"), String)
        Me.btn_Save.UseVisualStyleBackColor = CType(resources.GetObject("btn_Save.UseVisualStyleBackColor"), Boolean)
        'btn_Close
        Me.btn_Close.Font = New System.Drawing.Font(CType(resources.GetObject("btn_Close.Font"), String), CType(resources.GetObject("btn_Close.Font1"), Single), CType(resources.GetObject("btn_Close.Font2"), System.Drawing.FontStyle), CType(resources.GetObject("btn_Close.Font3"), System.Drawing.GraphicsUnit), CType(resources.GetObject("btn_Close.Font4"), Byte))
        Me.btn_Close.Image = Global.BSXBRL.My.Resources.Resources.close_2
        Me.btn_Close.ImageAlign = CType(resources.GetObject("btn_Close.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btn_Close.Location = CType(resources.GetObject("btn_Close.Location"), System.Drawing.Point)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = CType(resources.GetObject("btn_Close.Size"), System.Drawing.Size)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = CType(resources.GetObject("btn_Close.Text"), String)
        Me.btn_Close.UseVisualStyleBackColor = CType(resources.GetObject("btn_Close.UseVisualStyleBackColor"), Boolean)
        'IdLabel
        Me.IdLabel.AutoSize = CType(resources.GetObject("lbl_ID.AutoSize"), Boolean)
        Me.IdLabel.Location = CType(resources.GetObject("lbl_ID.Location"), System.Drawing.Point)
        Me.IdLabel.Name = "lbl_ID"
        Me.IdLabel.Size = CType(resources.GetObject("lbl_ID.Size"), System.Drawing.Size)
        Me.IdLabel.TabIndex = 2
        Me.IdLabel.Text = CType(resources.GetObject("lbl_ID.Text"), String)
        Me.IdLabel.Visible = CType(resources.GetObject("lbl_ID.Visible"), Boolean)
        'frm_FillTouple
        Me.AutoScaleDimensions = CType(resources.GetObject("$this.AutoScaleDimensions"), System.Drawing.SizeF)
        Me.AutoScaleMode = CType(resources.GetObject("$this.AutoScaleMode"), System.Windows.Forms.AutoScaleMode)
        Me.AutoSize = CType(resources.GetObject("$this.AutoSize"), Boolean)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.GradientPanel1)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Name = "frm_FillTouple"
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = CType(resources.GetObject("$this.Text"), String)
        Me.WindowState = CType(resources.GetObject("$this.WindowState"), System.Windows.Forms.FormWindowState)
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.ExcelObj, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grp_year.ResumeLayout(False)
        Me.grp_year.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_Save As System.Windows.Forms.Button
    ''' <summary>
    ''' The runtime Name is "lbl_ID" and its resource keys use that name, so lookups by name or
    ''' resource key must use "lbl_ID", not the field name.
    ''' </summary>
    Friend WithEvents IdLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Its Click event is bound through the Handles clause on btn_Close_Click.
    ''' </summary>
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds CategoryCombo and Label1; whether the box is shown is read from the resource file, not
    ''' set in code.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The runtime Name is "cmb" and its resource keys use "cmb.", so renaming this field does not
    ''' change either.
    ''' </summary>
    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents Bt_Export As System.Windows.Forms.Button
    ''' <summary>
    ''' TT_Sheet is owned by _components rather than the Controls tree, so it is released through
    ''' _components in Dispose; its delays and balloon style come from resources.
    ''' </summary>
    Friend WithEvents TT_Sheet As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' GradientPanel1 is the only control added directly to the form, and it hosts
    ''' TableLayoutPanel1 and IdLabel.
    ''' </summary>
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    ''' <summary>
    ''' Cell (0,0) holds GroupBox4 with the sheet, (1,0) holds GroupBox2 with the options, and (1,1)
    ''' holds GroupBox3 with the Export, Save and Close buttons.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Groups cmb_year with Label3; whether cmb_year starts enabled is read from resources.
    ''' </summary>
    Friend WithEvents grp_year As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_year As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The initial sheet state is restored from the OcxState resource inside BeginInit/EndInit, not
    ''' set in code.
    ''' </summary>
    Friend WithEvents ExcelObj As AxOWC11.AxSpreadsheet
    Friend WithEvents lbl_Monetory As System.Windows.Forms.Label
    Friend WithEvents Btn_FillDir As System.Windows.Forms.Button
    ''' <summary>
    ''' Its starting visibility comes from the resource file, so it may be hidden until code shows
    ''' it.
    ''' </summary>
    Friend WithEvents Chk_monet As System.Windows.Forms.CheckBox

    '--------------------------------------Global Declaration -----------------------------
    Private _columnCount As Integer
    Private _remoteServer As RemoteClass.RemoteServer
    Private _dataAdapter As OleDbDataAdapter
    Private _dbCommand As OleDbCommand
    Private _columnIndex As Integer
    Private _rowIndex As Integer
    Private _cellTable As Hashtable
    Private _cachedText As String
    Private _isDirty As Boolean
    Private _cellValues As Hashtable
    Private _columnTable As Hashtable
    Private _resultDataSet As DataSet
    Private _isLoaded As Boolean = False
    Private _rangeReference As String = ""
    Private _dataSet As DataSet
    Private _columnIndex2 As Integer
    Private _hasDetailRows As Boolean = False
    Private _hasSummaryRows As Boolean = False
    Private _hasTotalRows As Boolean = False
    Private _cachedDataSet As DataSet
    Private _fillIndex As Integer = 0
    Private _isClosing As Boolean = False
    ''' <summary>
    ''' Field initializers run for each new instance after the base Form constructor and before
    ''' InitializeComponents, so this parse cannot rely on any control.
    ''' </summary>
    Private _scaleFactor As Double = App.TextNumberParser.ToNumber(App.AppSettings.DefaultDateFormat)
    Private _fillTable As DataTable
    Private _columnList As ArrayList
    Private _allowedCodes As ArrayList
    Private _errorCount As Integer = 1
    Private _pendingValue As Double = 0
    Private _currentValue As Object = Nothing
    Private _cellKey As String = ""
    Private _minAmount As Double = 0
    Private _adjustedValue As Double = 0
    Private _isReady As Boolean = False
    ''' <summary>
    ''' This is shared, so every instance of this form sees one value.
    ''' </summary>
    Public Shared Value_frmCtrl As String = ""

    ''' <summary>
    ''' InitializeComponents must run first, since every control field is Nothing until it does.
    ''' </summary>
    Public Sub New()

        InitializeComponents()
    End Sub

    ''' <summary>
    ''' Close raises the closing events and, for a form opened with Show, also disposes it, which
    ''' runs Dispose above; a form opened with ShowDialog is only hidden.
    ''' </summary>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
