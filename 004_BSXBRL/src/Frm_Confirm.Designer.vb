<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Confirm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Confirm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_No = New System.Windows.Forms.Button()
        Me.btn_Yes = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(540, 80)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_No
        '
        Me.btn_No.Location = New System.Drawing.Point(450, 110)
        Me.btn_No.Name = "btn_No"
        Me.btn_No.Size = New System.Drawing.Size(110, 30)
        Me.btn_No.TabIndex = 9
        Me.btn_No.Text = "ﾔﾒﾙ(【N】o)"
        Me.btn_No.UseVisualStyleBackColor = True
        '
        'btn_Yes
        '
        Me.btn_Yes.Location = New System.Drawing.Point(310, 110)
        Me.btn_Yes.Name = "btn_Yes"
        Me.btn_Yes.Size = New System.Drawing.Size(110, 30)
        Me.btn_Yes.TabIndex = 8
        Me.btn_Yes.Text = "ｵｽ(【Y】es)"
        Me.btn_Yes.UseVisualStyleBackColor = True
        '
        'Frm_Confirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 151)
        Me.Controls.Add(Me.btn_No)
        Me.Controls.Add(Me.btn_Yes)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Confirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "確認"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_No As System.Windows.Forms.Button
    Friend WithEvents btn_Yes As System.Windows.Forms.Button

End Class
