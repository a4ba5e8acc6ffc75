<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PopNewCI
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
        Me.btn_close = New System.Windows.Forms.Button()
        Me.Picture_Link = New System.Windows.Forms.PictureBox()
        Me.btn_keyfeatures = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.Picture_Link, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_close
        '
        Me.btn_close.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_close.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_close.Font = New System.Drawing.Font("Arial Narrow", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.ForeColor = System.Drawing.Color.SteelBlue
        Me.btn_close.Location = New System.Drawing.Point(614, 515)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(184, 36)
        Me.btn_close.TabIndex = 183
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = False
        '
        'Picture_Link
        '
        Me.Picture_Link.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Picture_Link.BackgroundImage = Global.BSXBRL.My.Resources.Resources.linkbutton
        Me.Picture_Link.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Picture_Link.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Picture_Link.Location = New System.Drawing.Point(742, 51)
        Me.Picture_Link.Name = "Picture_Link"
        Me.Picture_Link.Size = New System.Drawing.Size(56, 59)
        Me.Picture_Link.TabIndex = 194
        Me.Picture_Link.TabStop = False
        '
        'btn_keyfeatures
        '
        Me.btn_keyfeatures.BackColor = System.Drawing.Color.Ivory
        Me.btn_keyfeatures.BackgroundImage = Global.BSXBRL.My.Resources.Resources.KeyFeatures
        Me.btn_keyfeatures.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_keyfeatures.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_keyfeatures.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_keyfeatures.Font = New System.Drawing.Font("Arial Narrow", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_keyfeatures.ForeColor = System.Drawing.Color.SteelBlue
        Me.btn_keyfeatures.Location = New System.Drawing.Point(420, 515)
        Me.btn_keyfeatures.Name = "btn_keyfeatures"
        Me.btn_keyfeatures.Size = New System.Drawing.Size(184, 37)
        Me.btn_keyfeatures.TabIndex = 193
        Me.btn_keyfeatures.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PictureBox1.BackgroundImage = Global.BSXBRL.My.Resources.Resources.XBRL_C_I_POP_UP
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(797, 509)
        Me.PictureBox1.TabIndex = 192
        Me.PictureBox1.TabStop = False
        '
        'frm_PopNewCI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(799, 562)
        Me.Controls.Add(Me.Picture_Link)
        Me.Controls.Add(Me.btn_keyfeatures)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_PopNewCI"
        Me.Text = "Pop_up Message "
        Me.TopMost = True
        CType(Me.Picture_Link, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_keyfeatures As System.Windows.Forms.Button
    Friend WithEvents Picture_Link As System.Windows.Forms.PictureBox
End Class
