<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Presentation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Presentation))
        Me.trv_Presentation = New System.Windows.Forms.TreeView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.trv_Calculation = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubtractToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddRoleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BSItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PLItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubtractToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NullToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowLineItemsInMembersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowMembersUnderTheLineItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'trv_Presentation
        '
        Me.trv_Presentation.CheckBoxes = True
        Me.trv_Presentation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv_Presentation.Location = New System.Drawing.Point(3, 16)
        Me.trv_Presentation.Name = "trv_Presentation"
        Me.trv_Presentation.Size = New System.Drawing.Size(254, 690)
        Me.trv_Presentation.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.trv_Presentation)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 709)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Presentation"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.trv_Calculation)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(287, 709)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Calculation"
        '
        'trv_Calculation
        '
        Me.trv_Calculation.CheckBoxes = True
        Me.trv_Calculation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv_Calculation.Location = New System.Drawing.Point(3, 16)
        Me.trv_Calculation.Name = "trv_Calculation"
        Me.trv_Calculation.Size = New System.Drawing.Size(281, 690)
        Me.trv_Calculation.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.SubtractToolStripMenuItem, Me.AddElementToolStripMenuItem, Me.AddRoleToolStripMenuItem, Me.DeleteToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(131, 114)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'SubtractToolStripMenuItem
        '
        Me.SubtractToolStripMenuItem.Name = "SubtractToolStripMenuItem"
        Me.SubtractToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.SubtractToolStripMenuItem.Text = "Subtract (-)"
        '
        'AddElementToolStripMenuItem
        '
        Me.AddElementToolStripMenuItem.Name = "AddElementToolStripMenuItem"
        Me.AddElementToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.AddElementToolStripMenuItem.Text = "Add Element"
        '
        'AddRoleToolStripMenuItem
        '
        Me.AddRoleToolStripMenuItem.Name = "AddRoleToolStripMenuItem"
        Me.AddRoleToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.AddRoleToolStripMenuItem.Text = "Add Role"
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Size = New System.Drawing.Size(551, 709)
        Me.SplitContainer1.SplitterDistance = 260
        Me.SplitContainer1.TabIndex = 3
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.DeleteToolStripMenuItem, Me.BSItemToolStripMenuItem, Me.PLItemToolStripMenuItem, Me.HideToolStripMenuItem, Me.AddToolStripMenuItem1, Me.SubtractToolStripMenuItem1, Me.NullToolStripMenuItem, Me.ShowLineItemsInMembersToolStripMenuItem, Me.ShowMembersUnderTheLineItemsToolStripMenuItem, Me.DefaultToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(220, 268)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(219, 22)
        Me.ToolStripMenuItem3.Text = "Add Element"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(219, 22)
        Me.ToolStripMenuItem4.Text = "Add Role"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'BSItemToolStripMenuItem
        '
        Me.BSItemToolStripMenuItem.Name = "BSItemToolStripMenuItem"
        Me.BSItemToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.BSItemToolStripMenuItem.Text = "BS Item"
        '
        'PLItemToolStripMenuItem
        '
        Me.PLItemToolStripMenuItem.Name = "PLItemToolStripMenuItem"
        Me.PLItemToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PLItemToolStripMenuItem.Text = "PL Item"
        '
        'HideToolStripMenuItem
        '
        Me.HideToolStripMenuItem.Name = "HideToolStripMenuItem"
        Me.HideToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.HideToolStripMenuItem.Text = "Hide"
        '
        'AddToolStripMenuItem1
        '
        Me.AddToolStripMenuItem1.Name = "AddToolStripMenuItem1"
        Me.AddToolStripMenuItem1.Size = New System.Drawing.Size(219, 22)
        Me.AddToolStripMenuItem1.Text = "Add (+)"
        '
        'SubtractToolStripMenuItem1
        '
        Me.SubtractToolStripMenuItem1.Name = "SubtractToolStripMenuItem1"
        Me.SubtractToolStripMenuItem1.Size = New System.Drawing.Size(219, 22)
        Me.SubtractToolStripMenuItem1.Text = "Subtract (-)"
        '
        'NullToolStripMenuItem
        '
        Me.NullToolStripMenuItem.Name = "NullToolStripMenuItem"
        Me.NullToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.NullToolStripMenuItem.Text = "Null"
        '
        'ShowLineItemsInMembersToolStripMenuItem
        '
        Me.ShowLineItemsInMembersToolStripMenuItem.Name = "ShowLineItemsInMembersToolStripMenuItem"
        Me.ShowLineItemsInMembersToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ShowLineItemsInMembersToolStripMenuItem.Text = "Show Line Items In Members"
        '
        'ShowMembersUnderTheLineItemsToolStripMenuItem
        '
        Me.ShowMembersUnderTheLineItemsToolStripMenuItem.Name = "ShowMembersUnderTheLineItemsToolStripMenuItem"
        Me.ShowMembersUnderTheLineItemsToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ShowMembersUnderTheLineItemsToolStripMenuItem.Text = "Show Members Under The Line Items"
        '
        'DefaultToolStripMenuItem
        '
        Me.DefaultToolStripMenuItem.Name = "DefaultToolStripMenuItem"
        Me.DefaultToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DefaultToolStripMenuItem.Text = "Default"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer2.Size = New System.Drawing.Size(551, 735)
        Me.SplitContainer2.SplitterDistance = 709
        Me.SplitContainer2.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(137, 22)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'frm_Presentation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(551, 735)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Presentation"
        Me.Text = "frm_Presentation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents trv_Presentation As TreeView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents trv_Calculation As TreeView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SubtractToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents AddElementToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddRoleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents BSItemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PLItemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HideToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents Button1 As Button
    Friend WithEvents AddToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents SubtractToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents NullToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowLineItemsInMembersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowMembersUnderTheLineItemsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DefaultToolStripMenuItem As ToolStripMenuItem
End Class
