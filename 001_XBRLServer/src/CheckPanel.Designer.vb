<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents CheckBox As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel = New System.Windows.Forms.Panel
        Me.CheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.Color.White
        Me.Panel.Location = New System.Drawing.Point(32, 16)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(208, 32)
        Me.Panel.TabIndex = 7
        '
        'CheckBox
        '
        Me.CheckBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox.Location = New System.Drawing.Point(178, 66)
        Me.CheckBox.Name = "CheckBox"
        Me.CheckBox.Size = New System.Drawing.Size(12, 12)
        Me.CheckBox.TabIndex = 8
        '
        'CheckPanel
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox, Me.Panel})
        Me.Name = "CheckPanel"
        Me.Size = New System.Drawing.Size(368, 144)
        Me.ResumeLayout(False)

    End Sub

End Class
