<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PendingMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PendingMaster))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btn_Add = New System.Windows.Forms.Button()
        Me.txt_Cat = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Desc = New Microsoft.Web.WebUtil.WebTextBox()
        Me.trv_EntryMod = New System.Windows.Forms.TreeView()
        Me.lst_issues = New System.Windows.Forms.ListView()
        Me.clm_Issues = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.bkw_fillData = New System.ComponentModel.BackgroundWorker()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(893, 671)
        Me.SplitContainer1.SplitterDistance = 30
        Me.SplitContainer1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 21)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Pending At Master"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lst_issues)
        Me.SplitContainer2.Size = New System.Drawing.Size(893, 637)
        Me.SplitContainer2.SplitterDistance = 307
        Me.SplitContainer2.TabIndex = 4
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btn_Add)
        Me.SplitContainer3.Panel1.Controls.Add(Me.txt_Cat)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.txt_Desc)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.trv_EntryMod)
        Me.SplitContainer3.Size = New System.Drawing.Size(893, 307)
        Me.SplitContainer3.SplitterDistance = 301
        Me.SplitContainer3.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(200, 266)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(94, 29)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "2. Reject"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btn_Add
        '
        Me.btn_Add.Image = CType(resources.GetObject("btn_Add.Image"), System.Drawing.Image)
        Me.btn_Add.Font = New System.Drawing.Font("", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Add.Location = New System.Drawing.Point(100, 266)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(94, 29)
        Me.btn_Add.TabIndex = 8
        Me.btn_Add.Text = "1. Send"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'txt_Cat
        '
        Me.txt_Cat.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_Cat.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_Cat.BackColor = System.Drawing.Color.White
        Me.txt_Cat.Backcolor1 = System.Drawing.Color.White
        Me.txt_Cat.ConnectToListView = False
        Me.txt_Cat.CustomInputTypeString = Nothing
        Me.txt_Cat.EnterColor = System.Drawing.Color.White
        Me.txt_Cat.EnterFocusColor = System.Drawing.Color.Cyan
        Me.txt_Cat.EnterForeColor = System.Drawing.Color.Red
        Me.txt_Cat.ForeColor = System.Drawing.Color.Red
        Me.txt_Cat.HelpString = ""
        Me.txt_Cat.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.None
        Me.txt_Cat.IsValidated = False
        Me.txt_Cat.LeaveColor = System.Drawing.Color.White
        Me.txt_Cat.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Cat.LeaveForeColor = System.Drawing.Color.Red
        Me.txt_Cat.ListView = Nothing
        Me.txt_Cat.Location = New System.Drawing.Point(100, 27)
        Me.txt_Cat.MandatoryColor = System.Drawing.Color.Firebrick
        Me.txt_Cat.MandatoryField = False
        Me.txt_Cat.Max = CType(0.0R, Double)
        Me.txt_Cat.Min = CType(0.0R, Double)
        Me.txt_Cat.Name = "txt_Cat"
        Me.txt_Cat.OnEnterBackMoveFocus = False
        Me.txt_Cat.OnLeftRightMoveFocus = False
        Me.txt_Cat.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Cat.ReadOnly = True
        Me.txt_Cat.RegularExpression = Nothing
        Me.txt_Cat.RegularExpressionErrorMessage = Nothing
        Me.txt_Cat.SearchColumnIndex = 0
        Me.txt_Cat.ShowHelp = False
        Me.txt_Cat.ShowMessage = False
        Me.txt_Cat.Size = New System.Drawing.Size(196, 21)
        Me.txt_Cat.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 14)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "QID:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Remark:"
        '
        'txt_Desc
        '
        Me.txt_Desc.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txt_Desc.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_Desc.BackColor = System.Drawing.Color.White
        Me.txt_Desc.Backcolor1 = System.Drawing.Color.White
        Me.txt_Desc.ConnectToListView = False
        Me.txt_Desc.CustomInputTypeString = Nothing
        Me.txt_Desc.EnterColor = System.Drawing.Color.White
        Me.txt_Desc.EnterFocusColor = System.Drawing.Color.Cyan
        Me.txt_Desc.EnterForeColor = System.Drawing.Color.Red
        Me.txt_Desc.ForeColor = System.Drawing.Color.Red
        Me.txt_Desc.HelpString = ""
        Me.txt_Desc.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.None
        Me.txt_Desc.IsValidated = False
        Me.txt_Desc.LeaveColor = System.Drawing.Color.White
        Me.txt_Desc.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Desc.LeaveForeColor = System.Drawing.Color.Red
        Me.txt_Desc.ListView = Nothing
        Me.txt_Desc.Location = New System.Drawing.Point(100, 54)
        Me.txt_Desc.MandatoryColor = System.Drawing.Color.Firebrick
        Me.txt_Desc.MandatoryField = False
        Me.txt_Desc.Max = CType(0.0R, Double)
        Me.txt_Desc.Min = CType(0.0R, Double)
        Me.txt_Desc.MultiLine = True
        Me.txt_Desc.Name = "txt_Desc"
        Me.txt_Desc.OnEnterBackMoveFocus = False
        Me.txt_Desc.OnLeftRightMoveFocus = False
        Me.txt_Desc.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Desc.RegularExpression = Nothing
        Me.txt_Desc.RegularExpressionErrorMessage = Nothing
        Me.txt_Desc.SearchColumnIndex = 0
        Me.txt_Desc.ShowHelp = False
        Me.txt_Desc.ShowMessage = False
        Me.txt_Desc.Size = New System.Drawing.Size(196, 208)
        Me.txt_Desc.TabIndex = 2
        '
        'trv_EntryMod
        '
        Me.trv_EntryMod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv_EntryMod.Location = New System.Drawing.Point(0, 0)
        Me.trv_EntryMod.Name = "trv_EntryMod"
        Me.trv_EntryMod.Size = New System.Drawing.Size(588, 307)
        Me.trv_EntryMod.TabIndex = 2
        '
        'lst_issues
        '
        Me.lst_issues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_Issues})
        Me.lst_issues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_issues.Location = New System.Drawing.Point(0, 0)
        Me.lst_issues.Name = "lst_issues"
        Me.lst_issues.Size = New System.Drawing.Size(893, 326)
        Me.lst_issues.TabIndex = 4
        Me.lst_issues.UseCompatibleStateImageBehavior = False
        Me.lst_issues.View = System.Windows.Forms.View.Details
        '
        'clm_Issues
        '
        Me.clm_Issues.Text = "Remarks"
        Me.clm_Issues.Width = 685
        '
        'frm_PendingMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 671)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_PendingMaster"
        Me.Text = "Pending At Master"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents txt_Cat As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Desc As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents trv_EntryMod As System.Windows.Forms.TreeView
    Friend WithEvents lst_issues As System.Windows.Forms.ListView
    Friend WithEvents clm_Issues As System.Windows.Forms.ColumnHeader
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents bkw_fillData As System.ComponentModel.BackgroundWorker
End Class
