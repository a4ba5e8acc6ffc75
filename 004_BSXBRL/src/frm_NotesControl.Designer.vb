<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NotesControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NotesControl))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.AxFramerControl1 = New AxDSOFramer.AxFramerControl()
        Me.btn_View = New System.Windows.Forms.Button()
        Me.btn_HideMenu = New System.Windows.Forms.Button()
        Me.btn_Frmt = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.AxFramerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.AxFramerControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_View)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_HideMenu)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Frmt)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_Save)
        Me.SplitContainer1.Size = New System.Drawing.Size(884, 561)
        Me.SplitContainer1.SplitterDistance = 535
        Me.SplitContainer1.TabIndex = 0
        '
        'AxFramerControl1
        '
        Me.AxFramerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxFramerControl1.Enabled = True
        Me.AxFramerControl1.Location = New System.Drawing.Point(0, 0)
        Me.AxFramerControl1.Name = "AxFramerControl1"
        Me.AxFramerControl1.OcxState = CType(resources.GetObject("AxFramerControl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFramerControl1.Size = New System.Drawing.Size(884, 535)
        Me.AxFramerControl1.TabIndex = 0
        '
        'btn_View
        '
        Me.btn_View.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_View.Image = CType(resources.GetObject("btn_View.Image"), System.Drawing.Image)
        Me.btn_View.Location = New System.Drawing.Point(450, -1)
        Me.btn_View.Name = "btn_View"
        Me.btn_View.Size = New System.Drawing.Size(74, 23)
        Me.btn_View.TabIndex = 166
        Me.btn_View.Text = "ViewEx"
        Me.btn_View.UseVisualStyleBackColor = True
        '
        'btn_HideMenu
        '
        Me.btn_HideMenu.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_HideMenu.Image = CType(resources.GetObject("btn_HideMenu.Image"), System.Drawing.Image)
        Me.btn_HideMenu.Location = New System.Drawing.Point(359, -1)
        Me.btn_HideMenu.Name = "btn_HideMenu"
        Me.btn_HideMenu.Size = New System.Drawing.Size(85, 23)
        Me.btn_HideMenu.TabIndex = 165
        Me.btn_HideMenu.Text = "HideMenu"
        Me.btn_HideMenu.UseVisualStyleBackColor = True
        '
        'btn_Frmt
        '
        Me.btn_Frmt.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Frmt.Image = CType(resources.GetObject("btn_Frmt.Image"), System.Drawing.Image)
        Me.btn_Frmt.Location = New System.Drawing.Point(530, -1)
        Me.btn_Frmt.Name = "btn_Frmt"
        Me.btn_Frmt.Size = New System.Drawing.Size(75, 23)
        Me.btn_Frmt.TabIndex = 164
        Me.btn_Frmt.Text = "Frmt"
        Me.btn_Frmt.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Cancel.Image = CType(resources.GetObject("btn_Cancel.Image"), System.Drawing.Image)
        Me.btn_Cancel.Location = New System.Drawing.Point(618, -1)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(81, 23)
        Me.btn_Cancel.TabIndex = 67
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Save.Image = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Location = New System.Drawing.Point(706, -1)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(78, 23)
        Me.btn_Save.TabIndex = 157
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'frm_NotesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frm_NotesControl"
        Me.Text = "NotesControl"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.AxFramerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxFramerControl1 As AxDSOFramer.AxFramerControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_Save As Button
    Friend WithEvents btn_View As Button
    Friend WithEvents btn_HideMenu As Button
    Friend WithEvents btn_Frmt As Button
End Class
