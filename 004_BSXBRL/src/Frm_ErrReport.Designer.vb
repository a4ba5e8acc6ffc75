<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ErrReport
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ErrReport))
		Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
		Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.lbl_Msg3 = New System.Windows.Forms.Label()
		Me.lbl_Msg2 = New System.Windows.Forms.Label()
		Me.lbl_Msg1 = New System.Windows.Forms.Label()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.Button2 = New System.Windows.Forms.Button()
		Me.btn_Print = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Button3 = New System.Windows.Forms.Button()
		Me.Lst = New System.Windows.Forms.ListView()
		Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
		Me.GradientPanel1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'FormCaption1
		'
		Me.FormCaption1.BackColor = System.Drawing.Color.SteelBlue
		Me.FormCaption1.ControlBox = True
		Me.FormCaption1.Location = New System.Drawing.Point(8, 6)
		Me.FormCaption1.MaximizeBox = True
		Me.FormCaption1.MinimizeBox = True
		Me.FormCaption1.Name = "FormCaption1"
		Me.FormCaption1.Size = New System.Drawing.Size(663, 24)
		Me.FormCaption1.TabIndex = 16
		'
		'GradientPanel1
		'
		Me.GradientPanel1.BackColor = System.Drawing.Color.Snow
		Me.GradientPanel1.BorderColor = System.Drawing.Color.Gray
		Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.GradientPanel1.Controls.Add(Me.GroupBox1)
		Me.GradientPanel1.Controls.Add(Me.Button3)
		Me.GradientPanel1.Controls.Add(Me.Lst)
		Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.Custom
		Me.GradientPanel1.Gradient.End = System.Drawing.Color.SteelBlue
		Me.GradientPanel1.Gradient.Start = System.Drawing.Color.SteelBlue
		Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
		Me.GradientPanel1.Location = New System.Drawing.Point(8, 32)
		Me.GradientPanel1.Name = "GradientPanel1"
		Me.GradientPanel1.Size = New System.Drawing.Size(664, 480)
		Me.GradientPanel1.TabIndex = 17
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.lbl_Msg3)
		Me.GroupBox1.Controls.Add(Me.lbl_Msg2)
		Me.GroupBox1.Controls.Add(Me.lbl_Msg1)
		Me.GroupBox1.Controls.Add(Me.Button1)
		Me.GroupBox1.Controls.Add(Me.Button2)
		Me.GroupBox1.Controls.Add(Me.btn_Print)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.Label5)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Location = New System.Drawing.Point(4, 80)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(652, 53)
		Me.GroupBox1.TabIndex = 135
		Me.GroupBox1.TabStop = False
		'
		'lbl_Msg3
		'
		Me.lbl_Msg3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Msg3.ForeColor = System.Drawing.Color.Blue
		Me.lbl_Msg3.Location = New System.Drawing.Point(344, 12)
		Me.lbl_Msg3.Name = "lbl_Msg3"
		Me.lbl_Msg3.Size = New System.Drawing.Size(256, 17)
		Me.lbl_Msg3.TabIndex = 134
		'
		'lbl_Msg2
		'
		Me.lbl_Msg2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Msg2.ForeColor = System.Drawing.Color.Blue
		Me.lbl_Msg2.Location = New System.Drawing.Point(344, 31)
		Me.lbl_Msg2.Name = "lbl_Msg2"
		Me.lbl_Msg2.Size = New System.Drawing.Size(256, 15)
		Me.lbl_Msg2.TabIndex = 133
		'
		'lbl_Msg1
		'
		Me.lbl_Msg1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Msg1.ForeColor = System.Drawing.Color.Blue
		Me.lbl_Msg1.Location = New System.Drawing.Point(344, 16)
		Me.lbl_Msg1.Name = "lbl_Msg1"
		Me.lbl_Msg1.Size = New System.Drawing.Size(256, 14)
		Me.lbl_Msg1.TabIndex = 132
		'
		'Button1
		'
		Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
		Me.Button1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.Location = New System.Drawing.Point(520, 8)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(128, 24)
		Me.Button1.TabIndex = 147
		Me.Button1.Text = "Fix"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Button2
		'
		Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
		Me.Button2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button2.Location = New System.Drawing.Point(520, 48)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(128, 24)
		Me.Button2.TabIndex = 137
		Me.Button2.Text = "Discard"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'btn_Print
		'
		Me.btn_Print.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btn_Print.BackgroundImage = CType(resources.GetObject("btn_Print.BackgroundImage"), System.Drawing.Image)
		Me.btn_Print.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btn_Print.Location = New System.Drawing.Point(520, 22)
		Me.btn_Print.Name = "btn_Print"
		Me.btn_Print.Size = New System.Drawing.Size(128, 26)
		Me.btn_Print.TabIndex = 142
		Me.btn_Print.Text = "Narration"
		Me.btn_Print.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(8, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(56, 24)
		Me.Label1.TabIndex = 138
		Me.Label1.Text = "Message--:"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Maroon
		Me.Label3.Location = New System.Drawing.Point(76, 4)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(344, 17)
		Me.Label3.TabIndex = 139
		Me.Label3.Text = "Import Select File and Click Display.~N~N~Click 'Statutory--:' To show errors o" & _
	"nly in that section if any.~N~N~Fix Errors in selected Sheets,Click 'Fix Selected " & _
	"Sheet' button.~N~N~Fix Errors in Entire file,Click 'Fix Entire WorkBook' button.~" & _
	"N~N~N.B:-~N~ 1 Restore Previous~N~You may restore settings by clicking 'Restore " & _
	"File (If Restore Required)'.~N~PLEASE note Before deleting contexts and units or " & _
	"tagging, unless you are sure don&apos;t click 'Statutory--:' or 'Disclosure--:' " & _
	"or Other Fix options unless you are sure.~N~N~ 2 'Statutory--:'~N~'Statutory--:' " & _
	"means IAS 1 and items related to face of financial statements.~N~So,avoid deletin" & _
	"g or changing contexts and units related to ProfitLoss,Balancesheet,Change in Equ" & _
	"ity and Cashflow.~N~But you can delete or change context or unit of any item in N" & _
	"ote and disclosure.~N~N~ 3 'Disclosure--:'~N~'Disclosure--:' Contains all items in" & _
	" Note And &apos;Other Disclosures&apos;.~N~PLEASE Avoid deleting Contexts and Uni" & _
	"ts in section or Entire workbook not in Statutory(Star Marked) items.~N~"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Maroon
		Me.Label5.Location = New System.Drawing.Point(76, 19)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(344, 17)
		Me.Label5.TabIndex = 140
		Me.Label5.Text = "A~d~Statutory and Disclosures--:~~If You Click 'Statutory and Disclosures--:',W" & _
	"e will try to fix errors (like invalid context or invalid unit) in file i.e. ent" & _
	"ire work book.~N~N~If any section is selected , we will try to fix error only in " & _
	"those sections.~N~N.B~You may restore settings by clicking 'Restore File (If Rest" & _
	"ore Required)'.~N~PLEASE note Before deleting contexts and units or tagging, unl" & _
	"ess you are sure don't click or other Fix options unless you are sure."
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Snow
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label4.Location = New System.Drawing.Point(72, 4)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(1, 48)
		Me.Label4.TabIndex = 143
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Maroon
		Me.Label2.Location = New System.Drawing.Point(2, 19)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(63, 24)
		Me.Label2.TabIndex = 141
		Me.Label2.Text = resources.GetString("Label2.Text")
		'
		'Button3
		'
		Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Button3.BackgroundImage = Global.BSXBRL.My.Resources.Resources.Btn3
		Me.Button3.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button3.Location = New System.Drawing.Point(531, 448)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(128, 24)
		Me.Button3.TabIndex = 119
		Me.Button3.Text = "Save"
		Me.Button3.UseVisualStyleBackColor = True
		'
		'Lst
		'
		Me.Lst.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Lst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
		Me.Lst.Location = New System.Drawing.Point(4, 136)
		Me.Lst.Name = "Lst"
		Me.Lst.Size = New System.Drawing.Size(655, 304)
		Me.Lst.TabIndex = 118
		Me.Lst.UseCompatibleStateImageBehavior = False
		Me.Lst.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "Check This Item as Error(s)"
		Me.ColumnHeader1.Width = 473
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Width = 500
		'
		'ColumnHeader3
		'
		Me.ColumnHeader3.Width = 61
		'
		'ColumnHeader4
		'
		Me.ColumnHeader4.Width = 0
		'
		'FormRegionExtenderProvider1
		'
		Me.FormRegionExtenderProvider1.Form = Me
		Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
		'
		'Frm_ErrReport
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(680, 520)
		Me.Controls.Add(Me.FormCaption1)
		Me.Controls.Add(Me.GradientPanel1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.KeyPreview = True
		Me.Name = "Frm_ErrReport"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Errors in Current Report"
		Me.GradientPanel1.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
	Friend WithEvents Lst As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
	Friend WithEvents btn_Print As System.Windows.Forms.Button
	Friend WithEvents lbl_Msg3 As System.Windows.Forms.Label
	Friend WithEvents lbl_Msg2 As System.Windows.Forms.Label
	Friend WithEvents lbl_Msg1 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
End Class
