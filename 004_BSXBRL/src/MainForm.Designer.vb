<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.WinWordControlDesign1 = New WebControlCS.WordControl.WinWordControlDesign()
        Me.WebButton1 = New WebControl.WebButton()
        Me.SuspendLayout()
        '
        'WinWordControlDesign1
        '
        Me.WinWordControlDesign1.BackColor = System.Drawing.Color.White
        Me.WinWordControlDesign1.Location = New System.Drawing.Point(266, 29)
        Me.WinWordControlDesign1.Name = "WinWordControlDesign1"
        Me.WinWordControlDesign1.Size = New System.Drawing.Size(530, 462)
        Me.WinWordControlDesign1.TabIndex = 0
        '
        'WebButton1
        '
        Me.WebButton1.cuteColor1 = System.Drawing.Color.Blue
        Me.WebButton1.cuteColor2 = System.Drawing.Color.Transparent
        Me.WebButton1.cuteFont = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.WebButton1.cuteTransParent1 = 90
        Me.WebButton1.cuteTransParent2 = 255
        Me.WebButton1.Location = New System.Drawing.Point(23, 99)
        Me.WebButton1.Name = "WebButton1"
        Me.WebButton1.Size = New System.Drawing.Size(227, 48)
        Me.WebButton1.TabIndex = 1
        Me.WebButton1.Text = "WebButton1"
        Me.WebButton1.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 530)
        Me.Controls.Add(Me.WebButton1)
        Me.Controls.Add(Me.WinWordControlDesign1)
        Me.Name = "MainForm"
        Me.Text = "MainForm"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WinWordControlDesign1 As WebControlCS.WordControl.WinWordControlDesign
    Friend WithEvents WebButton1 As WebControl.WebButton
End Class
