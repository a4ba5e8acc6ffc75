<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegExpire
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegExpire))
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_RedID = New System.Windows.Forms.Label()
        Me.lbl_CDKey = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Msg = New System.Windows.Forms.Label()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.AccessibleDescription = Nothing
        Me.GradientPanel1.AccessibleName = Nothing
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.BackgroundImage = Nothing
        Me.GradientPanel1.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.GradientPanel1.ColorTransparency = CType(70, Long)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.Controls.Add(Me.lbl_RedID)
        Me.GradientPanel1.Controls.Add(Me.lbl_CDKey)
        Me.GradientPanel1.Controls.Add(Me.Label3)
        Me.GradientPanel1.Controls.Add(Me.lbl_Msg)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.CurveRadius = 5
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.Font = Nothing
        Me.GradientPanel1.Gradient = CType(resources.GetObject("GradientPanel1.Gradient"), WebControlCS.RegionControl.GradientColor)
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GradientPanel1.GradientOffset = 0.25!
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(362, 112)
        Me.GradientPanel1.TabIndex = 0
        Me.GradientPanel1.Text = Nothing
        '
        'btn_Close
        '
        Me.btn_Close.AccessibleDescription = Nothing
        Me.btn_Close.AccessibleName = Nothing
        resources.ApplyResources(Me.btn_Close, "btn_Close")
        Me.btn_Close.BackgroundImage = Nothing
        Me.btn_Close.Font = Nothing
        Me.btn_Close.Image = Global.BSXBRL.My.Resources.Resources.Close16
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label2.Name = "Label2"
        '
        'lbl_RedID
        '
        Me.lbl_RedID.AccessibleDescription = Nothing
        Me.lbl_RedID.AccessibleName = Nothing
        resources.ApplyResources(Me.lbl_RedID, "lbl_RedID")
        Me.lbl_RedID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RedID.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbl_RedID.Name = "lbl_RedID"
        '
        'lbl_CDKey
        '
        Me.lbl_CDKey.AccessibleDescription = Nothing
        Me.lbl_CDKey.AccessibleName = Nothing
        resources.ApplyResources(Me.lbl_CDKey, "lbl_CDKey")
        Me.lbl_CDKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CDKey.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbl_CDKey.Name = "lbl_CDKey"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Name = "Label3"
        '
        'lbl_Msg
        '
        Me.lbl_Msg.AccessibleDescription = Nothing
        Me.lbl_Msg.AccessibleName = Nothing
        resources.ApplyResources(Me.lbl_Msg, "lbl_Msg")
        Me.lbl_Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Msg.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbl_Msg.Name = "lbl_Msg"
        '
        'frmRegExpire
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Font = Nothing
        Me.Name = "frmRegExpire"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Public WithEvents lbl_RedID As System.Windows.Forms.Label
    Public WithEvents lbl_CDKey As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Public WithEvents lbl_Msg As System.Windows.Forms.Label
End Class
