Imports App

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CompBackup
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CompBackup))
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.Lst_Comp = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Grpbox_Restore = New System.Windows.Forms.GroupBox()
        Me.Chk_AllBulk = New System.Windows.Forms.CheckBox()
        Me.Lst_RestoreComp = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.Chk_AllCompRestore = New System.Windows.Forms.CheckBox()
        Me.Chk_AllComp = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Backup = New System.Windows.Forms.Button()
        Me.btn_Restore = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.chk_all = New System.Windows.Forms.CheckBox()
        Me.txt_search = New System.Windows.Forms.TextBox()
        Me.GradientPanel1.SuspendLayout()
        Me.Grpbox_Restore.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = ColorFactory3.GetColor()
        Me.GradientPanel1.BorderColor = BorderColorProvider.GetColor()
        Me.GradientPanel1.BorderStyle = CType(ManifestKeyHolder.GetInt(500180), System.Windows.Forms.BorderStyle)
        Me.GradientPanel1.Controls.Add(Me.txt_search)
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.Controls.Add(Me.Grpbox_Restore)
        Me.GradientPanel1.Controls.Add(Me.Chk_AllCompRestore)
        Me.GradientPanel1.Controls.Add(Me.Chk_AllComp)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.btn_Backup)
        Me.GradientPanel1.Controls.Add(Me.btn_Restore)
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.chk_all)
        Me.GradientPanel1.Controls.Add(Me.Lst_Comp)
        Me.GradientPanel1.CornerType = CType(ManifestKeyHolder.GetInt(500184), WebControlCS.RegionControl.CornerType)
        Me.GradientPanel1.Dock = CType(ManifestKeyHolder.GetInt(500188), System.Windows.Forms.DockStyle)
        Me.GradientPanel1.Gradient.End = BorderColorFactory.GetColor()
        Me.GradientPanel1.Gradient.Start = ColorFactory2.GetColor()
        Me.GradientPanel1.GradientMode = CType(ManifestKeyHolder.GetInt(500192), System.Drawing.Drawing2D.LinearGradientMode)
        Me.GradientPanel1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500196), ManifestKeyHolder.GetInt(500200))
        Me.GradientPanel1.Name = ManifestDataHolder.GetString2(25298)
        Me.GradientPanel1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500204), ManifestKeyHolder.GetInt(500208))
        Me.GradientPanel1.TabIndex = ManifestKeyHolder.GetInt(500212)
        '
        'Lst_Comp
        '
        Me.Lst_Comp.BackColor = ListBackColorProvider.GetColor()
        Me.Lst_Comp.CheckBoxes = ManifestKeyHolder.GetInt(500216) <> 0
        Me.Lst_Comp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.Lst_Comp.FullRowSelect = ManifestKeyHolder.GetInt(500232) <> 0
        Me.Lst_Comp.GridLines = ManifestKeyHolder.GetInt(500236) <> 0
        Me.Lst_Comp.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500240), ManifestKeyHolder.GetInt(500244))
        Me.Lst_Comp.Name = ManifestDataHolder.GetString2(570845)
        Me.Lst_Comp.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500248), ManifestKeyHolder.GetInt(500252))
        Me.Lst_Comp.TabIndex = ManifestKeyHolder.GetInt(500256)
        Me.Lst_Comp.UseCompatibleStateImageBehavior = ManifestKeyHolder.GetInt(500260) <> 0
        Me.Lst_Comp.View = CType(ManifestKeyHolder.GetInt(500264), System.Windows.Forms.View)
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ManifestDataHolder.GetString2(570862)
        Me.ColumnHeader1.Width = ManifestKeyHolder.GetInt(500268)
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ManifestDataHolder.GetString2(3853)
        Me.ColumnHeader2.Width = ManifestKeyHolder.GetInt(500272)
        '
        'Label2
        '
        Me.Label2.AutoSize = ManifestKeyHolder.GetInt(500276) <> 0
        Me.Label2.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), ManifestKeyHolder.DecodeFloat(500280), CType(ManifestKeyHolder.GetInt(500284), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(500288), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(500292), Byte))
        Me.Label2.ForeColor = BluePalette.GetColor()
        Me.Label2.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500296), ManifestKeyHolder.GetInt(500300))
        Me.Label2.Name = ManifestDataHolder.GetString2(8873)
        Me.Label2.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500304), ManifestKeyHolder.GetInt(500308))
        Me.Label2.TabIndex = ManifestKeyHolder.GetInt(500312)
        Me.Label2.Text = ManifestDataHolder.GetString2(570871)
        '
        'Grpbox_Restore
        '
        Me.Grpbox_Restore.BackColor = ColorFactory2.GetColor()
        Me.Grpbox_Restore.Controls.Add(Me.Chk_AllBulk)
        Me.Grpbox_Restore.Controls.Add(Me.Lst_RestoreComp)
        Me.Grpbox_Restore.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(263515), ManifestKeyHolder.DecodeFloat(500316), CType(ManifestKeyHolder.GetInt(500320), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(500324), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(500328), Byte))
        Me.Grpbox_Restore.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500332), ManifestKeyHolder.GetInt(500336))
        Me.Grpbox_Restore.Name = ManifestDataHolder.GetString2(570888)
        Me.Grpbox_Restore.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500340), ManifestKeyHolder.GetInt(500344))
        Me.Grpbox_Restore.TabIndex = ManifestKeyHolder.GetInt(500348)
        Me.Grpbox_Restore.TabStop = ManifestKeyHolder.GetInt(500352) <> 0
        Me.Grpbox_Restore.Text = ManifestDataHolder.GetString2(570917)
        Me.Grpbox_Restore.Visible = ManifestKeyHolder.GetInt(500356) <> 0
        '
        'Chk_AllBulk
        '
        Me.Chk_AllBulk.AutoSize = ManifestKeyHolder.GetInt(500360) <> 0
        Me.Chk_AllBulk.BackColor = ColorFactory3.GetColor()
        Me.Chk_AllBulk.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500364), ManifestKeyHolder.GetInt(500368))
        Me.Chk_AllBulk.Name = ManifestDataHolder.GetString2(570942)
        Me.Chk_AllBulk.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500372), ManifestKeyHolder.GetInt(500376))
        Me.Chk_AllBulk.TabIndex = ManifestKeyHolder.GetInt(500380)
        Me.Chk_AllBulk.Text = ManifestDataHolder.GetString2(570965)
        Me.Chk_AllBulk.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(500384) <> 0
        '
        'Lst_RestoreComp
        '
        Me.Lst_RestoreComp.CheckBoxes = ManifestKeyHolder.GetInt(500388) <> 0
        Me.Lst_RestoreComp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.Lst_RestoreComp.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500404), ManifestKeyHolder.GetInt(500408))
        Me.Lst_RestoreComp.Name = ManifestDataHolder.GetString2(570986)
        Me.Lst_RestoreComp.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500412), ManifestKeyHolder.GetInt(500416))
        Me.Lst_RestoreComp.TabIndex = ManifestKeyHolder.GetInt(500420)
        Me.Lst_RestoreComp.UseCompatibleStateImageBehavior = ManifestKeyHolder.GetInt(500424) <> 0
        Me.Lst_RestoreComp.View = CType(ManifestKeyHolder.GetInt(500428), System.Windows.Forms.View)
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = ManifestKeyHolder.GetInt(500432)
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = ManifestDataHolder.GetString2(3853)
        Me.ColumnHeader4.Width = ManifestKeyHolder.GetInt(500436)
        '
        'Chk_AllCompRestore
        '
        Me.Chk_AllCompRestore.AutoSize = ManifestKeyHolder.GetInt(500440) <> 0
        Me.Chk_AllCompRestore.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500444), ManifestKeyHolder.GetInt(500448))
        Me.Chk_AllCompRestore.Name = ManifestDataHolder.GetString2(571017)
        Me.Chk_AllCompRestore.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500452), ManifestKeyHolder.GetInt(500456))
        Me.Chk_AllCompRestore.TabIndex = ManifestKeyHolder.GetInt(500460)
        Me.Chk_AllCompRestore.Text = ManifestDataHolder.GetString2(570917)
        Me.Chk_AllCompRestore.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(500464) <> 0
        '
        'Chk_AllComp
        '
        Me.Chk_AllComp.AutoSize = ManifestKeyHolder.GetInt(500468) <> 0
        Me.Chk_AllComp.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500472), ManifestKeyHolder.GetInt(500476))
        Me.Chk_AllComp.Name = ManifestDataHolder.GetString2(571054)
        Me.Chk_AllComp.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500480), ManifestKeyHolder.GetInt(500484))
        Me.Chk_AllComp.TabIndex = ManifestKeyHolder.GetInt(500488)
        Me.Chk_AllComp.Text = ManifestDataHolder.GetString2(571077)
        Me.Chk_AllComp.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(500492) <> 0
        '
        'Label1
        '
        Me.Label1.AutoSize = ManifestKeyHolder.GetInt(500496) <> 0
        Me.Label1.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(500500), CType(ManifestKeyHolder.GetInt(500504), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(500508), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(500512), Byte))
        Me.Label1.ForeColor = DefaultTextColorProvider.GetColor()
        Me.Label1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500516), ManifestKeyHolder.GetInt(500520))
        Me.Label1.Name = ManifestDataHolder.GetString2(8805)
        Me.Label1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500524), ManifestKeyHolder.GetInt(500528))
        Me.Label1.TabIndex = ManifestKeyHolder.GetInt(500532)
        Me.Label1.Text = ManifestDataHolder.GetString2(571114)
        '
        'btn_Backup
        '
        Me.btn_Backup.BackgroundImage = CType(resources.GetObject(ManifestDataHolder.GetString2(571229)), System.Drawing.Image)
        Me.btn_Backup.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), ManifestKeyHolder.DecodeFloat(500536), CType(ManifestKeyHolder.GetInt(500540), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(500544), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(500548), Byte))
        Me.btn_Backup.Image = ImageResources.Database
        Me.btn_Backup.ImageAlign = CType(ManifestKeyHolder.GetInt(500552), System.Drawing.ContentAlignment)
        Me.btn_Backup.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500556), ManifestKeyHolder.GetInt(500560))
        Me.btn_Backup.Name = ManifestDataHolder.GetString2(571282)
        Me.btn_Backup.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500564), ManifestKeyHolder.GetInt(500568))
        Me.btn_Backup.TabIndex = ManifestKeyHolder.GetInt(500572)
        Me.btn_Backup.Text = ManifestDataHolder.GetString2(571303)
        Me.btn_Backup.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(500576) <> 0
        '
        'btn_Restore
        '
        Me.btn_Restore.BackColor = ColorFactory3.GetColor()
        Me.btn_Restore.BackgroundImage = CType(resources.GetObject(ManifestDataHolder.GetString2(571320)), System.Drawing.Image)
        Me.btn_Restore.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), ManifestKeyHolder.DecodeFloat(500580), CType(ManifestKeyHolder.GetInt(500584), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(500588), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(500592), Byte))
        Me.btn_Restore.Image = ImageResources.Arrow1
        Me.btn_Restore.ImageAlign = CType(ManifestKeyHolder.GetInt(500596), System.Drawing.ContentAlignment)
        Me.btn_Restore.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500600), ManifestKeyHolder.GetInt(500604))
        Me.btn_Restore.Name = ManifestDataHolder.GetString2(571375)
        Me.btn_Restore.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500608), ManifestKeyHolder.GetInt(500612))
        Me.btn_Restore.TabIndex = ManifestKeyHolder.GetInt(500616)
        Me.btn_Restore.Text = ManifestDataHolder.GetString2(571398)
        Me.btn_Restore.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(500620) <> 0
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = CType(resources.GetObject(ManifestDataHolder.GetString2(39167)), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), ManifestKeyHolder.DecodeFloat(500624), CType(ManifestKeyHolder.GetInt(500628), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(500632), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(500636), Byte))
        Me.btn_Close.Image = ImageResources.close_2
        Me.btn_Close.ImageAlign = CType(ManifestKeyHolder.GetInt(500640), System.Drawing.ContentAlignment)
        Me.btn_Close.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500644), ManifestKeyHolder.GetInt(500648))
        Me.btn_Close.Name = ManifestDataHolder.GetString2(26179)
        Me.btn_Close.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500652), ManifestKeyHolder.GetInt(500656))
        Me.btn_Close.TabIndex = ManifestKeyHolder.GetInt(500660)
        Me.btn_Close.Text = ManifestDataHolder.GetString2(39218)
        Me.btn_Close.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(500664) <> 0
        '
        'chk_all
        '
        Me.chk_all.AutoSize = ManifestKeyHolder.GetInt(500668) <> 0
        Me.chk_all.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500672), ManifestKeyHolder.GetInt(500676))
        Me.chk_all.Name = ManifestDataHolder.GetString2(482105)
        Me.chk_all.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500680), ManifestKeyHolder.GetInt(500684))
        Me.chk_all.TabIndex = ManifestKeyHolder.GetInt(500688)
        Me.chk_all.Text = ManifestDataHolder.GetString2(571415)
        Me.chk_all.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(500692) <> 0
        '
        'txt_search
        '
        Me.txt_search.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), ManifestKeyHolder.DecodeFloat(500696), CType(ManifestKeyHolder.GetInt(500700), System.Drawing.FontStyle), CType(ManifestKeyHolder.GetInt(500704), System.Drawing.GraphicsUnit), CType(ManifestKeyHolder.GetInt(500708), Byte))
        Me.txt_search.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(500712), ManifestKeyHolder.GetInt(500716))
        Me.txt_search.Name = ManifestDataHolder.GetString2(571448)
        Me.txt_search.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(500720), ManifestKeyHolder.GetInt(500724))
        Me.txt_search.TabIndex = ManifestKeyHolder.GetInt(500728)
        '
        'frm_CompBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ManifestKeyHolder.DecodeFloat(500732), ManifestKeyHolder.DecodeFloat(500736))
        Me.AutoScaleMode = CType(ManifestKeyHolder.GetInt(500740), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(ManifestKeyHolder.GetInt(500744), ManifestKeyHolder.GetInt(500748))
        Me.Controls.Add(Me.GradientPanel1)
        Me.Icon = CType(resources.GetObject(ManifestDataHolder.GetString2(27499)), System.Drawing.Icon)
        Me.Name = ManifestDataHolder.GetString2(571469)
        Me.StartPosition = CType(ManifestKeyHolder.GetInt(500752), System.Windows.Forms.FormStartPosition)
        Me.Text = ManifestDataHolder.GetString2(571498)
        Me.GradientPanel1.ResumeLayout(ManifestKeyHolder.GetInt(500756) <> 0)
        Me.GradientPanel1.PerformLayout()
        Me.Grpbox_Restore.ResumeLayout(ManifestKeyHolder.GetInt(500760) <> 0)
        Me.Grpbox_Restore.PerformLayout()
        Me.ResumeLayout(ManifestKeyHolder.GetInt(500764) <> 0)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Lst_Comp As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_Backup As System.Windows.Forms.Button
    Friend WithEvents btn_Restore As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents chk_all As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Chk_AllComp As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_AllCompRestore As System.Windows.Forms.CheckBox
    Friend WithEvents Grpbox_Restore As System.Windows.Forms.GroupBox
    Friend WithEvents Lst_RestoreComp As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Chk_AllBulk As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_search As System.Windows.Forms.TextBox
End Class
