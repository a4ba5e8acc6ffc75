Imports App

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TreeGridView1 = New AdvancedDataGridView.TreeGridView()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Column1 = New AdvancedDataGridView.TreeGridColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Path = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Order = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Definition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsRole = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TagWeight = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Role = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clm_TbType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.TreeGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeGridView1
        '
        Me.TreeGridView1.AllowUserToAddRows = ManifestKeyHolder.GetInt(483652) <> 0
        Me.TreeGridView1.AllowUserToDeleteRows = ManifestKeyHolder.GetInt(483656) <> 0
        Me.TreeGridView1.ChangeEscape = ManifestKeyHolder.GetInt(483660) <> 0
        Me.TreeGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Path, Me.Order, Me.Definition, Me.ItemType, Me.ParentName, Me.IsRole, Me.TagWeight, Me.Role, Me.clm_TbType, Me.TableName})
        Me.TreeGridView1.DataColumns = Nothing
        Me.TreeGridView1.DataColumnsTable = Nothing
        Me.TreeGridView1.DataConnection = Nothing
        Me.TreeGridView1.Dock = CType(ManifestKeyHolder.GetInt(483736), System.Windows.Forms.DockStyle)
        Me.TreeGridView1.EditMode = CType(ManifestKeyHolder.GetInt(483740), System.Windows.Forms.DataGridViewEditMode)
        Me.TreeGridView1.ImageList = Nothing
        Me.TreeGridView1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(483744), ManifestKeyHolder.GetInt(483748))
        Me.TreeGridView1.Name = ManifestDataHolder.GetString2(264346)
        Me.TreeGridView1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(483752), ManifestKeyHolder.GetInt(483756))
        Me.TreeGridView1.TabIndex = ManifestKeyHolder.GetInt(483760)
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = App.ColorProvider.GetColor()
        CBalloonToolTip1.BackColor = ManifestKeyHolder.GetInt(483764)
        CBalloonToolTip1.Centered = ManifestKeyHolder.GetInt(483768) <> 0
        CBalloonToolTip1.DelayTime = ManifestKeyHolder.GetInt(483772)
        CBalloonToolTip1.ForeColor = ManifestKeyHolder.GetInt(483776)
        CBalloonToolTip1.Icon = CType(ManifestKeyHolder.GetInt(483780), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        CBalloonToolTip1.PopupOnDemand = ManifestKeyHolder.GetInt(483784) <> 0
        CBalloonToolTip1.Style = CType(ManifestKeyHolder.GetInt(483788), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = ManifestKeyHolder.GetInt(483792)
        Me.WebCombo1.BaloonToolTip = CBalloonToolTip1
        Me.WebCombo1.DropDownStyle = CType(ManifestKeyHolder.GetInt(483796), System.Windows.Forms.ComboBoxStyle)
        Me.WebCombo1.EnterColor = App.FocusColorProvider.GetColor()
        Me.WebCombo1.EnterForeColor = App.ForeColorProvider.GetColor()
        Me.WebCombo1.ForeColor = App.ForeColorProvider.GetColor()
        Me.WebCombo1.FormattingEnabled = ManifestKeyHolder.GetInt(483800) <> 0
        Me.WebCombo1.LeaveColor = App.ColorProvider.GetColor()
        Me.WebCombo1.LeaveForeColor = App.ForeColorProvider.GetColor()
        Me.WebCombo1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(483804), ManifestKeyHolder.GetInt(483808))
        Me.WebCombo1.Name = ManifestDataHolder.GetString2(39623)
        Me.WebCombo1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(483812), ManifestKeyHolder.GetInt(483816))
        Me.WebCombo1.TabIndex = ManifestKeyHolder.GetInt(483820)
        Me.WebCombo1.Text_Align = CType(ManifestKeyHolder.GetInt(483824), WebControl.WebCombo.MText_Align)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = CType(ManifestKeyHolder.GetInt(483828), System.Windows.Forms.DockStyle)
        Me.SplitContainer1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(483832), ManifestKeyHolder.GetInt(483836))
        Me.SplitContainer1.Name = ManifestDataHolder.GetString2(26523)
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.WebCombo1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(483840), ManifestKeyHolder.GetInt(483844))
        Me.SplitContainer1.SplitterDistance = ManifestKeyHolder.GetInt(483848)
        Me.SplitContainer1.TabIndex = ManifestKeyHolder.GetInt(483852)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(483856), ManifestKeyHolder.GetInt(483860))
        Me.Button1.Name = ManifestDataHolder.GetString2(39963)
        Me.Button1.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(483864), ManifestKeyHolder.GetInt(483868))
        Me.Button1.TabIndex = ManifestKeyHolder.GetInt(483872)
        Me.Button1.Text = ManifestDataHolder.GetString2(563447)
        Me.Button1.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(483876) <> 0
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(483880), ManifestKeyHolder.GetInt(483884))
        Me.Button3.Name = ManifestDataHolder.GetString2(39978)
        Me.Button3.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(483888), ManifestKeyHolder.GetInt(483892))
        Me.Button3.TabIndex = ManifestKeyHolder.GetInt(483896)
        Me.Button3.Text = ManifestDataHolder.GetString2(563480)
        Me.Button3.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(483900) <> 0
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(483904), ManifestKeyHolder.GetInt(483908))
        Me.Button2.Name = ManifestDataHolder.GetString2(27240)
        Me.Button2.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(483912), ManifestKeyHolder.GetInt(483916))
        Me.Button2.TabIndex = ManifestKeyHolder.GetInt(483920)
        Me.Button2.Text = ManifestDataHolder.GetString2(563480)
        Me.Button2.UseVisualStyleBackColor = ManifestKeyHolder.GetInt(483924) <> 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = CType(ManifestKeyHolder.GetInt(483928), System.Windows.Forms.DockStyle)
        Me.SplitContainer2.Location = New System.Drawing.Point(ManifestKeyHolder.GetInt(483932), ManifestKeyHolder.GetInt(483936))
        Me.SplitContainer2.Name = ManifestDataHolder.GetString2(26859)
        Me.SplitContainer2.Orientation = CType(ManifestKeyHolder.GetInt(483940), System.Windows.Forms.Orientation)
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TreeGridView1)
        Me.SplitContainer2.Size = New System.Drawing.Size(ManifestKeyHolder.GetInt(483944), ManifestKeyHolder.GetInt(483948))
        Me.SplitContainer2.SplitterDistance = ManifestKeyHolder.GetInt(483952)
        Me.SplitContainer2.TabIndex = ManifestKeyHolder.GetInt(483956)
        '
        'Column1
        '
        Me.Column1.DefaultNodeImage = Nothing
        Me.Column1.HeaderText = ManifestDataHolder.GetString2(563511)
        Me.Column1.Name = ManifestDataHolder.GetString2(26580)
        Me.Column1.SortMode = CType(ManifestKeyHolder.GetInt(483960), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Column2
        '
        Me.Column2.HeaderText = ManifestDataHolder.GetString2(395355)
        Me.Column2.Name = ManifestDataHolder.GetString2(26647)
        Me.Column2.SortMode = CType(ManifestKeyHolder.GetInt(483964), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Column3
        '
        Me.Column3.HeaderText = ManifestDataHolder.GetString2(563520)
        Me.Column3.Name = ManifestDataHolder.GetString2(38132)
        Me.Column3.SortMode = CType(ManifestKeyHolder.GetInt(483968), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Column4
        '
        Me.Column4.HeaderText = ManifestDataHolder.GetString2(27604)
        Me.Column4.Name = ManifestDataHolder.GetString2(97870)
        Me.Column4.SortMode = CType(ManifestKeyHolder.GetInt(483972), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Column5
        '
        Me.Column5.HeaderText = ManifestDataHolder.GetString2(563553)
        Me.Column5.Name = ManifestDataHolder.GetString2(293802)
        Me.Column5.SortMode = CType(ManifestKeyHolder.GetInt(483976), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Column6
        '
        Me.Column6.HeaderText = ManifestDataHolder.GetString2(396755)
        Me.Column6.Name = ManifestDataHolder.GetString2(293996)
        Me.Column6.SortMode = CType(ManifestKeyHolder.GetInt(483980), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Column7
        '
        Me.Column7.HeaderText = ManifestDataHolder.GetString2(79519)
        Me.Column7.Name = ManifestDataHolder.GetString2(294011)
        Me.Column7.SortMode = CType(ManifestKeyHolder.GetInt(483984), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Path
        '
        Me.Path.HeaderText = ManifestDataHolder.GetString2(45505)
        Me.Path.Name = ManifestDataHolder.GetString2(45505)
        Me.Path.SortMode = CType(ManifestKeyHolder.GetInt(483988), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Order
        '
        Me.Order.HeaderText = ManifestDataHolder.GetString2(563578)
        Me.Order.Name = ManifestDataHolder.GetString2(563578)
        Me.Order.SortMode = CType(ManifestKeyHolder.GetInt(483992), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Definition
        '
        Me.Definition.HeaderText = ManifestDataHolder.GetString2(395410)
        Me.Definition.Name = ManifestDataHolder.GetString2(395410)
        Me.Definition.SortMode = CType(ManifestKeyHolder.GetInt(483996), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'ItemType
        '
        Me.ItemType.HeaderText = ManifestDataHolder.GetString2(79502)
        Me.ItemType.Name = ManifestDataHolder.GetString2(79502)
        Me.ItemType.SortMode = CType(ManifestKeyHolder.GetInt(484000), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'ParentName
        '
        Me.ParentName.HeaderText = ManifestDataHolder.GetString2(128399)
        Me.ParentName.Name = ManifestDataHolder.GetString2(128399)
        Me.ParentName.SortMode = CType(ManifestKeyHolder.GetInt(484004), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'IsRole
        '
        Me.IsRole.HeaderText = ManifestDataHolder.GetString2(219576)
        Me.IsRole.Name = ManifestDataHolder.GetString2(219576)
        Me.IsRole.SortMode = CType(ManifestKeyHolder.GetInt(484008), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'TagWeight
        '
        Me.TagWeight.HeaderText = ManifestDataHolder.GetString2(219702)
        Me.TagWeight.Name = ManifestDataHolder.GetString2(219702)
        Me.TagWeight.SortMode = CType(ManifestKeyHolder.GetInt(484012), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Role
        '
        Me.Role.HeaderText = ManifestDataHolder.GetString2(563589)
        Me.Role.Name = ManifestDataHolder.GetString2(563589)
        Me.Role.SortMode = CType(ManifestKeyHolder.GetInt(484016), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'clm_TbType
        '
        Me.clm_TbType.HeaderText = ManifestDataHolder.GetString2(563598)
        Me.clm_TbType.Name = ManifestDataHolder.GetString2(563619)
        Me.clm_TbType.SortMode = CType(ManifestKeyHolder.GetInt(484020), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'TableName
        '
        Me.TableName.HeaderText = ManifestDataHolder.GetString2(81672)
        Me.TableName.Name = ManifestDataHolder.GetString2(81672)
        Me.TableName.SortMode = CType(ManifestKeyHolder.GetInt(484024), System.Windows.Forms.DataGridViewColumnSortMode)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ManifestKeyHolder.DecodeFloat(484028), ManifestKeyHolder.DecodeFloat(484032))
        Me.AutoScaleMode = CType(ManifestKeyHolder.GetInt(484036), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(ManifestKeyHolder.GetInt(484040), ManifestKeyHolder.GetInt(484044))
        Me.Controls.Add(Me.SplitContainer2)
        Me.Icon = CType(resources.GetObject(ManifestDataHolder.GetString2(27499)), System.Drawing.Icon)
        Me.Name = ManifestDataHolder.GetString2(542475)
        Me.Text = ManifestDataHolder.GetString2(542475)
        CType(Me.TreeGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(ManifestKeyHolder.GetInt(484048) <> 0)
        Me.SplitContainer1.Panel2.ResumeLayout(ManifestKeyHolder.GetInt(484052) <> 0)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(ManifestKeyHolder.GetInt(484056) <> 0)
        Me.SplitContainer2.Panel1.ResumeLayout(ManifestKeyHolder.GetInt(484060) <> 0)
        Me.SplitContainer2.Panel2.ResumeLayout(ManifestKeyHolder.GetInt(484064) <> 0)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(ManifestKeyHolder.GetInt(484068) <> 0)
        Me.ResumeLayout(ManifestKeyHolder.GetInt(484072) <> 0)

    End Sub

    Friend WithEvents TreeGridView1 As AdvancedDataGridView.TreeGridView
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Column1 As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Path As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Order As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Definition As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParentName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsRole As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TagWeight As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Role As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_TbType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
