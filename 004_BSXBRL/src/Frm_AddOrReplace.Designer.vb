<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_AddOrReplace
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.btn_Replace = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(101, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(473, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Do you wish to add or replace current result ?"
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(8, 8)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(118, 40)
        Me.btn_Add.TabIndex = 1
        Me.btn_Add.Text = "Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'btn_Replace
        '
        Me.btn_Replace.Location = New System.Drawing.Point(279, 8)
        Me.btn_Replace.Name = "btn_Replace"
        Me.btn_Replace.Size = New System.Drawing.Size(118, 40)
        Me.btn_Replace.TabIndex = 2
        Me.btn_Replace.Text = "Replace"
        Me.btn_Replace.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(540, 8)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(118, 40)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'Frm_AddOrReplace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(665, 111)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Replace)
        Me.Controls.Add(Me.btn_Add)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Frm_AddOrReplace"
        Me.Text = "Add Or Replace"
        Me.TopMost = True
        Me.ResumeLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents btn_Add As Button
    Friend WithEvents btn_Replace As Button
    Friend WithEvents btn_Cancel As Button
End Class
