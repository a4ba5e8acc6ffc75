<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Doc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btn_Load As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Doc))
        Me.ReoGridControl1 = New unvell.ReoGrid.ReoGridControl()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.exlnew = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.wrd1 = New DevExpress.XtraRichEdit.RichEditControl()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReoGridControl1
        '
        Me.ReoGridControl1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ReoGridControl1.ColumnHeaderContextMenuStrip = Nothing
        Me.ReoGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReoGridControl1.LeadHeaderContextMenuStrip = Nothing
        Me.ReoGridControl1.Location = New System.Drawing.Point(0, 0)
        Me.ReoGridControl1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ReoGridControl1.Name = "ReoGridControl1"
        Me.ReoGridControl1.RowHeaderContextMenuStrip = Nothing
        Me.ReoGridControl1.Script = Nothing
        Me.ReoGridControl1.SheetTabContextMenuStrip = Nothing
        Me.ReoGridControl1.SheetTabNewButtonVisible = False
        Me.ReoGridControl1.SheetTabVisible = True
        Me.ReoGridControl1.SheetTabWidth = 60
        Me.ReoGridControl1.ShowScrollEndSpacing = True
        Me.ReoGridControl1.Size = New System.Drawing.Size(856, 534)
        Me.ReoGridControl1.TabIndex = 0
        Me.ReoGridControl1.Text = "ReoGridControl1"
        Me.ReoGridControl1.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn_Load)
        Me.SplitContainer1.Panel1Collapsed = True
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.exlnew)
        Me.SplitContainer1.Panel2.Controls.Add(Me.wrd1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ReoGridControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(856, 534)
        Me.SplitContainer1.SplitterDistance = 23
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 5
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(3, 2)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(778, 20)
        Me.TextBox1.TabIndex = 2
        '
        'btn_Load
        '
        Me.btn_Load.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Load.Location = New System.Drawing.Point(786, 1)
        Me.btn_Load.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(67, 20)
        Me.btn_Load.TabIndex = 0
        Me.btn_Load.Text = "Browse"
        Me.btn_Load.UseVisualStyleBackColor = True
        Me.btn_Load.Visible = False
        '
        'exlnew
        '
        Me.exlnew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.exlnew.Location = New System.Drawing.Point(0, 0)
        Me.exlnew.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.exlnew.Name = "exlnew"
        Me.exlnew.Options.Import.Csv.Encoding = CType(resources.GetObject("exlnew.Options.Import.Csv.Encoding"), System.Text.Encoding)
        Me.exlnew.Options.Import.Txt.Encoding = CType(resources.GetObject("exlnew.Options.Import.Txt.Encoding"), System.Text.Encoding)
        Me.exlnew.ReadOnly = True
        Me.exlnew.Size = New System.Drawing.Size(856, 534)
        Me.exlnew.TabIndex = 7
        Me.exlnew.Text = "SpreadsheetControl1"
        '
        'wrd1
        '
        Me.wrd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wrd1.EnableToolTips = True
        Me.wrd1.Location = New System.Drawing.Point(0, 0)
        Me.wrd1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.wrd1.Name = "wrd1"
        Me.wrd1.Size = New System.Drawing.Size(856, 534)
        Me.wrd1.TabIndex = 8
        '
        'frm_Doc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 534)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frm_Doc"
        Me.Text = "frm_Doc"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ReoGridControl1 As unvell.ReoGrid.ReoGridControl
    Friend WithEvents exlnew As DevExpress.XtraSpreadsheet.SpreadsheetControl
    Friend WithEvents wrd1 As DevExpress.XtraRichEdit.RichEditControl
End Class
