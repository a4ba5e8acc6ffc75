<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_ImportPreviousYear
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ImportPreviousYear))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chk_all = New System.Windows.Forms.CheckBox()
        Me.chk_tables = New System.Windows.Forms.CheckBox()
        Me.chk_Statictables = New System.Windows.Forms.CheckBox()
        Me.chk_notes = New System.Windows.Forms.CheckBox()
        Me.chk_financial = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btn_Exit = New System.Windows.Forms.Button()
        Me.btn_import = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(350, 295)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(350, 295)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chk_all)
        Me.GroupBox1.Controls.Add(Me.chk_tables)
        Me.GroupBox1.Controls.Add(Me.chk_Statictables)
        Me.GroupBox1.Controls.Add(Me.chk_notes)
        Me.GroupBox1.Controls.Add(Me.chk_financial)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 289)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options:"
        '
        'chk_all
        '
        Me.chk_all.AutoSize = True
        Me.chk_all.Location = New System.Drawing.Point(22, 27)
        Me.chk_all.Name = "chk_all"
        Me.chk_all.Size = New System.Drawing.Size(37, 45)
        Me.chk_all.TabIndex = 0
        Me.chk_all.Text = "."
        Me.chk_all.UseVisualStyleBackColor = True
        '
        'chk_tables
        '
        Me.chk_tables.AutoSize = True
        Me.chk_tables.Location = New System.Drawing.Point(22, 78)
        Me.chk_tables.Name = "chk_tables"
        Me.chk_tables.Size = New System.Drawing.Size(37, 45)
        Me.chk_tables.TabIndex = 0
        Me.chk_tables.Text = "."
        Me.chk_tables.UseVisualStyleBackColor = True
        '
        'chk_Statictables
        '
        Me.chk_Statictables.AutoSize = True
        Me.chk_Statictables.Location = New System.Drawing.Point(22, 129)
        Me.chk_Statictables.Name = "chk_Statictables"
        Me.chk_Statictables.Size = New System.Drawing.Size(37, 45)
        Me.chk_Statictables.TabIndex = 0
        Me.chk_Statictables.Text = "."
        Me.chk_Statictables.UseVisualStyleBackColor = True
        '
        'chk_notes
        '
        Me.chk_notes.AutoSize = True
        Me.chk_notes.Location = New System.Drawing.Point(22, 180)
        Me.chk_notes.Name = "chk_notes"
        Me.chk_notes.Size = New System.Drawing.Size(37, 45)
        Me.chk_notes.TabIndex = 0
        Me.chk_notes.Text = "."
        Me.chk_notes.UseVisualStyleBackColor = True
        '
        'chk_financial
        '
        Me.chk_financial.AutoSize = True
        Me.chk_financial.Location = New System.Drawing.Point(22, 231)
        Me.chk_financial.Name = "chk_financial"
        Me.chk_financial.Size = New System.Drawing.Size(37, 45)
        Me.chk_financial.TabIndex = 0
        Me.chk_financial.Text = "."
        Me.chk_financial.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btn_Exit)
        Me.Panel2.Controls.Add(Me.btn_import)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 298)
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(344, 29)
        Me.Panel2.TabIndex = 1
        '
        'btn_Exit
        '
        Me.btn_Exit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Exit.Image = CType(resources.GetObject("btn_Exit.Image"), System.Drawing.Image)
        Me.btn_Exit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Exit.Location = New System.Drawing.Point(278, 0)
        Me.btn_Exit.Name = "btn_Exit"
        Me.btn_Exit.Size = New System.Drawing.Size(66, 28)
        Me.btn_Exit.TabIndex = 38
        Me.btn_Exit.Text = "  &Exit"
        Me.btn_Exit.UseVisualStyleBackColor = True
        '
        'btn_import
        '
        Me.btn_import.Image = CType(resources.GetObject("btn_import.Image"), System.Drawing.Image)
        Me.btn_import.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_import.Location = New System.Drawing.Point(81, 0)
        Me.btn_import.Name = "btn_import"
        Me.btn_import.Size = New System.Drawing.Size(120, 28)
        Me.btn_import.TabIndex = 38
        Me.btn_import.Text = "  &Import Selected"
        Me.btn_import.UseVisualStyleBackColor = True
        '
        'Frm_ImportPreviousYear
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 295)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_ImportPreviousYear"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btn_Exit As System.Windows.Forms.Button
    Friend WithEvents btn_import As System.Windows.Forms.Button
    Friend WithEvents chk_all As System.Windows.Forms.CheckBox
    Friend WithEvents chk_tables As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Statictables As System.Windows.Forms.CheckBox
    Friend WithEvents chk_notes As System.Windows.Forms.CheckBox
    Friend WithEvents chk_financial As System.Windows.Forms.CheckBox

End Class
