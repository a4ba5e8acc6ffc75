<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_HTML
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.htmEd = New BaiqiSoft.HtmlEditorControl.MstHtmlEditor()
        Me.SuspendLayout()
        '
        'htmEd
        '
        Me.htmEd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.htmEd.HTML = Nothing
        Me.htmEd.Location = New System.Drawing.Point(0, 0)
        Me.htmEd.Name = "htmEd"
        Me.htmEd.Size = New System.Drawing.Size(864, 607)
        Me.htmEd.TabIndex = 0
        '
        'frm_HTML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 607)
        Me.Controls.Add(Me.htmEd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frm_HTML"
        Me.Text = "表格编辑"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents htmEd As BaiqiSoft.HtmlEditorControl.MstHtmlEditor
End Class
