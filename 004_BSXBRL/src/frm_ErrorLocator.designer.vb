<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ErrorLocator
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
    Friend WithEvents dgr As System.Windows.Forms.DataGridView
    Friend WithEvents clm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ErrorLocator))
        Me.dgr = New System.Windows.Forms.DataGridView()
        Me.clm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_FootNotes = New System.Windows.Forms.Label()
        Me.lbl_Notall = New System.Windows.Forms.Label()
        Me.lbl_Auto = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgr
        '
        Me.dgr.AllowUserToAddRows = False
        Me.dgr.AllowUserToResizeColumns = False
        Me.dgr.BackgroundColor = System.Drawing.SystemColors.Desktop
        Me.dgr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clm})
        Me.dgr.Location = New System.Drawing.Point(3, 1)
        Me.dgr.Name = "dgr"
        Me.dgr.ReadOnly = True
        Me.dgr.RowHeadersVisible = False
        Me.dgr.Size = New System.Drawing.Size(317, 111)
        Me.dgr.TabIndex = 0
        '
        'clm
        '
        Me.clm.HeaderText = "TextBox Member"
        Me.clm.Name = "clm"
        Me.clm.ReadOnly = True
        Me.clm.Width = AppHelpers.EnumLookup.GetInt(75396)
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 212)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(999, 243)
        Me.WebBrowser1.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label8.Location = New System.Drawing.Point(426, 458)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "<"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label7.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label7.Location = New System.Drawing.Point(426, 432)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "4"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label6.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label6.Location = New System.Drawing.Point(311, 458)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "3"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_FootNotes
        '
        Me.lbl_FootNotes.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbl_FootNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl_FootNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_FootNotes.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_FootNotes.Location = New System.Drawing.Point(311, 431)
        Me.lbl_FootNotes.Name = "lbl_FootNotes"
        Me.lbl_FootNotes.Size = New System.Drawing.Size(17, 13)
        Me.lbl_FootNotes.TabIndex = 10
        Me.lbl_FootNotes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Notall
        '
        Me.lbl_Notall.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbl_Notall.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl_Notall.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Notall.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_Notall.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lbl_Notall.Location = New System.Drawing.Point(311, 444)
        Me.lbl_Notall.Name = "lbl_Notall"
        Me.lbl_Notall.Size = New System.Drawing.Size(17, 13)
        Me.lbl_Notall.TabIndex = 9
        Me.lbl_Notall.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Auto
        '
        Me.lbl_Auto.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbl_Auto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl_Auto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_Auto.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lbl_Auto.Location = New System.Drawing.Point(426, 445)
        Me.lbl_Auto.Name = "lbl_Auto"
        Me.lbl_Auto.Size = New System.Drawing.Size(17, 13)
        Me.lbl_Auto.TabIndex = 8
        Me.lbl_Auto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(454, 458)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(70, 13)
        Me.LinkLabel1.TabIndex = 41
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Refresh Page"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(453, 432)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Display in Note Tabs"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "TextBox Member"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = AppHelpers.EnumLookup.GetInt(75808)
        '
        'frm_ErrorLocator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(999, 478)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_FootNotes)
        Me.Controls.Add(Me.lbl_Notall)
        Me.Controls.Add(Me.lbl_Auto)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.dgr)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_ErrorLocator"
        Me.Text = "Error Locator"
        CType(Me.dgr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lbl_FootNotes As Label
    Friend WithEvents lbl_Notall As Label
    Friend WithEvents lbl_Auto As Label
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
