<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PendingIssues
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PendingIssues))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.WebCaptionForm1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.WebGradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.grd_Issue = New System.Windows.Forms.DataGridView()
        Me.Clm_Check = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Clm_Particulars = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Clm_Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RegionExtender1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.WebGradientPanel1.SuspendLayout()
        CType(Me.grd_Issue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'WebCaptionForm1
        '
        Me.WebCaptionForm1.BackColor = System.Drawing.Color.SteelBlue
        Me.WebCaptionForm1.ControlBox = True
        Me.WebCaptionForm1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebCaptionForm1.Location = New System.Drawing.Point(0, 0)
        Me.WebCaptionForm1.MaximizeBox = False
        Me.WebCaptionForm1.MinimizeBox = True
        Me.WebCaptionForm1.Name = "WebCaptionForm1"
        Me.WebCaptionForm1.Size = New System.Drawing.Size(716, 25)
        Me.WebCaptionForm1.TabIndex = 0
        '
        'WebGradientPanel1
        '
        Me.WebGradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.WebGradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.WebGradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebGradientPanel1.Controls.Add(Me.btn_Close)
        Me.WebGradientPanel1.Controls.Add(Me.btn_Save)
        Me.WebGradientPanel1.Controls.Add(Me.grd_Issue)
        Me.WebGradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.VericalCorner
        Me.WebGradientPanel1.Gradient.End = System.Drawing.Color.White
        Me.WebGradientPanel1.Gradient.Start = System.Drawing.Color.White
        Me.WebGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.WebGradientPanel1.Location = New System.Drawing.Point(0, 23)
        Me.WebGradientPanel1.Name = "WebGradientPanel1"
        Me.WebGradientPanel1.Size = New System.Drawing.Size(716, 280)
        Me.WebGradientPanel1.TabIndex = 1
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Image = Global.App.ImageResources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Close.Location = New System.Drawing.Point(433, 246)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(87, 26)
        Me.btn_Close.TabIndex = 14
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.BackgroundImage"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Image = Global.App.ImageResources.save
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Save.Location = New System.Drawing.Point(339, 246)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(88, 26)
        Me.btn_Save.TabIndex = 13
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'grd_Issue
        '
        Me.grd_Issue.AllowUserToAddRows = False
        Me.grd_Issue.AllowUserToDeleteRows = False
        Me.grd_Issue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grd_Issue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd_Issue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Clm_Check, Me.Clm_Particulars, Me.Clm_Status})
        Me.grd_Issue.Location = New System.Drawing.Point(9, 10)
        Me.grd_Issue.MultiSelect = False
        Me.grd_Issue.Name = "grd_Issue"
        Me.grd_Issue.Size = New System.Drawing.Size(697, 222)
        Me.grd_Issue.TabIndex = 0
        '
        'Clm_Check
        '
        Me.Clm_Check.HeaderText = str_Issue_Raised
        Me.Clm_Check.Name = "Clm_Check"
        '
        'Clm_Particulars
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.Clm_Particulars.DefaultCellStyle = DataGridViewCellStyle1
        Me.Clm_Particulars.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Clm_Particulars.DisplayStyleForCurrentCellOnly = True
        Me.Clm_Particulars.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Clm_Particulars.HeaderText = "Particulars"
        Me.Clm_Particulars.Name = "Clm_Particulars"
        Me.Clm_Particulars.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Clm_Particulars.Width = 420
        '
        'Clm_Status
        '
        Me.Clm_Status.HeaderText = "Status"
        Me.Clm_Status.Name = "Clm_Status"
        '
        'RegionExtender1
        '
        Me.RegionExtender1.Form = Me
        Me.RegionExtender1.ShowFormAsRegion = True
        '
        'frm_PendingIssues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(716, 303)
        Me.Controls.Add(Me.WebCaptionForm1)
        Me.Controls.Add(Me.WebGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frm_PendingIssues"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pending Issues"
        Me.WebGradientPanel1.ResumeLayout(False)
        CType(Me.grd_Issue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grd_Issue As System.Windows.Forms.DataGridView
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents WebGradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents WebCaptionForm1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents RegionExtender1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents Clm_Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Clm_Particulars As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Clm_Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Close As Button
    Friend WithEvents btn_Save As Button
End Class
