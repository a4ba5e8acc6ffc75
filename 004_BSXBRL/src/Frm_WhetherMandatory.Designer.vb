<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_WhetherMandatory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_WhetherMandatory))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_hidevalidate = New System.Windows.Forms.Button()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Lst_Mandatory = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.UpdateFlash1 = New BSXBRL.UpdateFlash()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioBothTags = New System.Windows.Forms.RadioButton()
        Me.BtnCancelPrev = New System.Windows.Forms.Button()
        Me.BtnLoadPrev = New System.Windows.Forms.Button()
        Me.RadioOthersTags = New System.Windows.Forms.RadioButton()
        Me.RadioWhetherTags = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btn_hidevalidate)
        Me.Panel1.Controls.Add(Me.FormCaption1)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(594, 441)
        Me.Panel1.TabIndex = 0
        '
        'btn_hidevalidate
        '
        Me.btn_hidevalidate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_hidevalidate.AutoEllipsis = True
        Me.btn_hidevalidate.BackgroundImage = Global.BSXBRL.My.Resources.Resources.CloseButton1
        Me.btn_hidevalidate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_hidevalidate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_hidevalidate.Location = New System.Drawing.Point(551, 11)
        Me.btn_hidevalidate.Name = "btn_hidevalidate"
        Me.btn_hidevalidate.Size = New System.Drawing.Size(41, 37)
        Me.btn_hidevalidate.TabIndex = 1
        Me.btn_hidevalidate.UseVisualStyleBackColor = False
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = Global.BSXBRL.My.Resources.BSXBRL_Resources.WF_Windows_BackColor()
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Location = New System.Drawing.Point(9, 19)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(371, 30)
        Me.FormCaption1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Lst_Mandatory, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(594, 441)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Lst_Mandatory
        '
        Me.Lst_Mandatory.BackColor = System.Drawing.Color.White
        Me.Lst_Mandatory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.Lst_Mandatory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lst_Mandatory.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Lst_Mandatory.FullRowSelect = True
        Me.Lst_Mandatory.Location = New System.Drawing.Point(3, 3)
        Me.Lst_Mandatory.Name = "Lst_Mandatory"
        Me.Lst_Mandatory.Size = New System.Drawing.Size(588, 355)
        Me.Lst_Mandatory.TabIndex = 2
        Me.Lst_Mandatory.UseCompatibleStateImageBehavior = False
        Me.Lst_Mandatory.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "标签"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 0
        '
        'UpdateFlash1
        '
        Me.UpdateFlash1.BackColor = System.Drawing.Color.Transparent
        Me.UpdateFlash1.BackgroundImage = CType(resources.GetObject("UpdateFlash1.BackgroundImage"), System.Drawing.Image)
        Me.UpdateFlash1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UpdateFlash1.Location = New System.Drawing.Point(3, 364)
        Me.UpdateFlash1.Name = "UpdateFlash1"
        Me.UpdateFlash1.Size = New System.Drawing.Size(588, 14)
        Me.UpdateFlash1.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioBothTags)
        Me.GroupBox2.Controls.Add(Me.BtnCancelPrev)
        Me.GroupBox2.Controls.Add(Me.BtnLoadPrev)
        Me.GroupBox2.Controls.Add(Me.RadioOthersTags)
        Me.GroupBox2.Controls.Add(Me.RadioWhetherTags)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 384)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(588, 54)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "标签类型"
        '
        'RadioBothTags
        '
        Me.RadioBothTags.Checked = True
        Me.RadioBothTags.Location = New System.Drawing.Point(389, 15)
        Me.RadioBothTags.Name = "RadioBothTags"
        Me.RadioBothTags.Size = New System.Drawing.Size(89, 24)
        Me.RadioBothTags.TabIndex = 20
        Me.RadioBothTags.TabStop = True
        Me.RadioBothTags.Text = "二元标签"
        Me.RadioBothTags.UseVisualStyleBackColor = True
        '
        'BtnCancelPrev
        '
        Me.BtnCancelPrev.BackgroundImage = CType(resources.GetObject("BtnCancelPrev.BackgroundImage"), System.Drawing.Image)
        Me.BtnCancelPrev.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtnCancelPrev.Location = New System.Drawing.Point(269, 18)
        Me.BtnCancelPrev.Name = "BtnCancelPrev"
        Me.BtnCancelPrev.Size = New System.Drawing.Size(47, 32)
        Me.BtnCancelPrev.TabIndex = 6
        Me.BtnCancelPrev.Text = ""
        Me.BtnCancelPrev.UseVisualStyleBackColor = True
        '
        'BtnLoadPrev
        '
        Me.BtnLoadPrev.BackgroundImage = CType(resources.GetObject("BtnLoadPrev.BackgroundImage"), System.Drawing.Image)
        Me.BtnLoadPrev.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtnLoadPrev.Location = New System.Drawing.Point(216, 18)
        Me.BtnLoadPrev.Name = "BtnLoadPrev"
        Me.BtnLoadPrev.Size = New System.Drawing.Size(47, 32)
        Me.BtnLoadPrev.TabIndex = 5
        Me.BtnLoadPrev.Text = ""
        Me.BtnLoadPrev.UseVisualStyleBackColor = True
        '
        'RadioOthersTags
        '
        Me.RadioOthersTags.Checked = False
        Me.RadioOthersTags.Location = New System.Drawing.Point(141, 15)
        Me.RadioOthersTags.Name = "RadioOthersTags"
        Me.RadioOthersTags.Size = New System.Drawing.Size(69, 24)
        Me.RadioOthersTags.TabIndex = 3
        Me.RadioOthersTags.TabStop = False
        Me.RadioOthersTags.Text = "其他"
        Me.RadioOthersTags.UseVisualStyleBackColor = True
        '
        'RadioWhetherTags
        '
        Me.RadioWhetherTags.Checked = False
        Me.RadioWhetherTags.Location = New System.Drawing.Point(3, 15)
        Me.RadioWhetherTags.Name = "RadioWhetherTags"
        Me.RadioWhetherTags.Size = New System.Drawing.Size(132, 24)
        Me.RadioWhetherTags.TabIndex = 2
        Me.RadioWhetherTags.TabStop = False
        Me.RadioWhetherTags.Text = "是否必录标签"
        Me.RadioWhetherTags.UseVisualStyleBackColor = True
        '
        'Frm_WhetherMandatory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 441)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.Text = "是否必录标签查看"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Lst_Mandatory As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_hidevalidate As System.Windows.Forms.Button
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents UpdateFlash1 As BSXBRL.UpdateFlash
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioBothTags As System.Windows.Forms.RadioButton
    Friend WithEvents BtnCancelPrev As System.Windows.Forms.Button
    Friend WithEvents BtnLoadPrev As System.Windows.Forms.Button
    Friend WithEvents RadioOthersTags As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWhetherTags As System.Windows.Forms.RadioButton

End Class
