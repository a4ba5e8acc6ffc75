Imports App

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PlanAlias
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
        Dim tp_CaseBox As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PlanAlias))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_Type = New WebControl.WebCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Name = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Lst_Plans = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Clear = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = EnumLookup.GetInt(309980) <> 0
        Me.Label2.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(309984), CType(EnumLookup.GetInt(309988), System.Drawing.FontStyle), CType(EnumLookup.GetInt(309992), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(309996), Byte))
        Me.Label2.Location = New System.Drawing.Point(EnumLookup.GetInt(310000), EnumLookup.GetInt(310004))
        Me.Label2.Name = ManifestDataHolder.GetString2(8873)
        Me.Label2.Size = New System.Drawing.Size(EnumLookup.GetInt(310008), EnumLookup.GetInt(310012))
        Me.Label2.TabIndex = EnumLookup.GetInt(310016)
        Me.Label2.Text = ManifestDataHolder.GetString2(430221)
        Me.Label2.TextAlign = CType(EnumLookup.GetInt(310020), System.Drawing.ContentAlignment)
        '
        'cmb_Type
        '
        Me.cmb_Type.BackColor = System.Drawing.Color.White
        tp_CaseBox.BackColor = CLng(EnumLookup.GetInt(310024))
        tp_CaseBox.Centered = EnumLookup.GetInt(310028) <> 0
        tp_CaseBox.DelayTime = EnumLookup.GetInt(310032)
        tp_CaseBox.ForeColor = CLng(EnumLookup.GetInt(310036))
        tp_CaseBox.Icon = CType(EnumLookup.GetInt(310040), Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType)
        tp_CaseBox.PopupOnDemand = EnumLookup.GetInt(310044) <> 0
        tp_CaseBox.Style = CType(EnumLookup.GetInt(310048), Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum)
        tp_CaseBox.TipFont = Nothing
        tp_CaseBox.TipText = Nothing
        tp_CaseBox.Title = Nothing
        tp_CaseBox.VisibleTime = EnumLookup.GetInt(310052)
        Me.cmb_Type.BaloonToolTip = tp_CaseBox
        Me.cmb_Type.DropDownStyle = CType(EnumLookup.GetInt(310056), System.Windows.Forms.ComboBoxStyle)
        Me.cmb_Type.EnterColor = System.Drawing.Color.LightBlue
        Me.cmb_Type.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Type.ForeColor = System.Drawing.Color.Black
        Me.cmb_Type.FormattingEnabled = EnumLookup.GetInt(310060) <> 0
        Me.cmb_Type.Items.AddRange(New Object() {ManifestDataHolder.GetString2(430278), ManifestDataHolder.GetString2(430295), ManifestDataHolder.GetString2(430310)})
        Me.cmb_Type.LeaveColor = System.Drawing.Color.White
        Me.cmb_Type.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Type.Location = New System.Drawing.Point(EnumLookup.GetInt(310080), EnumLookup.GetInt(310084))
        Me.cmb_Type.Name = ManifestDataHolder.GetString2(149466)
        Me.cmb_Type.Size = New System.Drawing.Size(EnumLookup.GetInt(310088), EnumLookup.GetInt(310092))
        Me.cmb_Type.TabIndex = EnumLookup.GetInt(310096)
        Me.cmb_Type.Text_Align = CType(EnumLookup.GetInt(310100), WebControl.WebCombo.MText_Align)
        '
        'Label1
        '
        Me.Label1.AutoSize = EnumLookup.GetInt(310104) <> 0
        Me.Label1.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(310108), CType(EnumLookup.GetInt(310112), System.Drawing.FontStyle), CType(EnumLookup.GetInt(310116), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(310120), Byte))
        Me.Label1.Location = New System.Drawing.Point(EnumLookup.GetInt(310124), EnumLookup.GetInt(310128))
        Me.Label1.Name = ManifestDataHolder.GetString2(8805)
        Me.Label1.Size = New System.Drawing.Size(EnumLookup.GetInt(310132), EnumLookup.GetInt(310136))
        Me.Label1.TabIndex = EnumLookup.GetInt(310140)
        Me.Label1.Text = ManifestDataHolder.GetString2(382240)
        '
        'Label3
        '
        Me.Label3.AutoSize = EnumLookup.GetInt(310144) <> 0
        Me.Label3.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(310148), CType(EnumLookup.GetInt(310152), System.Drawing.FontStyle), CType(EnumLookup.GetInt(310156), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(310160), Byte))
        Me.Label3.Location = New System.Drawing.Point(EnumLookup.GetInt(310164), EnumLookup.GetInt(310168))
        Me.Label3.Name = ManifestDataHolder.GetString2(8907)
        Me.Label3.Size = New System.Drawing.Size(EnumLookup.GetInt(310172), EnumLookup.GetInt(310176))
        Me.Label3.TabIndex = EnumLookup.GetInt(310180)
        Me.Label3.Text = ManifestDataHolder.GetString2(430337)
        Me.Label3.TextAlign = CType(EnumLookup.GetInt(310184), System.Drawing.ContentAlignment)
        '
        'txt_Name
        '
        Me.txt_Name.AutoFormat = CType(EnumLookup.GetInt(310188), Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS)
        Me.txt_Name.BackColor = System.Drawing.Color.White
        Me.txt_Name.Backcolor1 = System.Drawing.Color.White
        Me.txt_Name.ConnectToListView = EnumLookup.GetInt(310192) <> 0
        Me.txt_Name.CustomInputTypeString = Nothing
        Me.txt_Name.EnterColor = System.Drawing.Color.White
        Me.txt_Name.EnterFocusColor = System.Drawing.Color.LightBlue
        Me.txt_Name.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Name.ForeColor = System.Drawing.Color.Black
        Me.txt_Name.HelpString = ""
        Me.txt_Name.InputType = CType(EnumLookup.GetInt(310196), Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS)
        Me.txt_Name.IsValidated = EnumLookup.GetInt(310200) <> 0
        Me.txt_Name.LeaveColor = System.Drawing.Color.White
        Me.txt_Name.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Name.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Name.ListView = Nothing
        Me.txt_Name.Location = New System.Drawing.Point(EnumLookup.GetInt(310204), EnumLookup.GetInt(310208))
        Me.txt_Name.MandatoryColor = System.Drawing.Color.Blue
        Me.txt_Name.MandatoryField = EnumLookup.GetInt(310212) <> 0
        Me.txt_Name.Max = EnumLookup.GetConstant(310216)
        Me.txt_Name.Min = EnumLookup.GetConstant(310224)
        Me.txt_Name.Name = ManifestDataHolder.GetString2(90042)
        Me.txt_Name.OnEnterBackMoveFocus = EnumLookup.GetInt(310232) <> 0
        Me.txt_Name.OnLeftRightMoveFocus = EnumLookup.GetInt(310236) <> 0
        Me.txt_Name.Precision = CType(EnumLookup.GetInt(310240), Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS)
        Me.txt_Name.RegularExpression = Nothing
        Me.txt_Name.RegularExpressionErrorMessage = Nothing
        Me.txt_Name.SearchColumnIndex = EnumLookup.GetInt(310244)
        Me.txt_Name.ShowHelp = EnumLookup.GetInt(310248) <> 0
        Me.txt_Name.ShowMessage = EnumLookup.GetInt(310252) <> 0
        Me.txt_Name.Size = New System.Drawing.Size(EnumLookup.GetInt(310256), EnumLookup.GetInt(310260))
        Me.txt_Name.TabIndex = EnumLookup.GetInt(310264)
        '
        'Lst_Plans
        '
        Me.Lst_Plans.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.Lst_Plans.FullRowSelect = EnumLookup.GetInt(310288) <> 0
        Me.Lst_Plans.Location = New System.Drawing.Point(EnumLookup.GetInt(310292), EnumLookup.GetInt(310296))
        Me.Lst_Plans.Name = ManifestDataHolder.GetString2(382298)
        Me.Lst_Plans.Size = New System.Drawing.Size(EnumLookup.GetInt(310300), EnumLookup.GetInt(310304))
        Me.Lst_Plans.TabIndex = EnumLookup.GetInt(310308)
        Me.Lst_Plans.UseCompatibleStateImageBehavior = EnumLookup.GetInt(310312) <> 0
        Me.Lst_Plans.View = CType(EnumLookup.GetInt(310316), System.Windows.Forms.View)
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ManifestDataHolder.GetString2(88978)
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ManifestDataHolder.GetString2(430360)
        Me.ColumnHeader2.Width = EnumLookup.GetInt(310320)
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ManifestDataHolder.GetString2(430221)
        Me.ColumnHeader3.Width = EnumLookup.GetInt(310324)
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Width = EnumLookup.GetInt(310328)
        '
        'btn_Save
        '
        Me.btn_Save.Image = CType(resources.GetObject(ManifestDataHolder.GetString2(97576)), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), EnumLookup.DecodeFloat(310332), CType(EnumLookup.GetInt(310336), System.Drawing.FontStyle), CType(EnumLookup.GetInt(310340), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(310344), Byte))
        Me.btn_Save.Location = New System.Drawing.Point(EnumLookup.GetInt(310348), EnumLookup.GetInt(310352))
        Me.btn_Save.Name = ManifestDataHolder.GetString2(26153)
        Me.btn_Save.Size = New System.Drawing.Size(EnumLookup.GetInt(310356), EnumLookup.GetInt(310360))
        Me.btn_Save.TabIndex = EnumLookup.GetInt(310364)
        Me.btn_Save.Text = ManifestDataHolder.GetString2(26170)
        Me.btn_Save.UseVisualStyleBackColor = EnumLookup.GetInt(310368) <> 0
        '
        'btn_Close
        '
        Me.btn_Close.Image = CType(resources.GetObject(ManifestDataHolder.GetString2(39167)), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), EnumLookup.DecodeFloat(310372), CType(EnumLookup.GetInt(310376), System.Drawing.FontStyle), CType(EnumLookup.GetInt(310380), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(310384), Byte))
        Me.btn_Close.Location = New System.Drawing.Point(EnumLookup.GetInt(310388), EnumLookup.GetInt(310392))
        Me.btn_Close.Name = ManifestDataHolder.GetString2(26179)
        Me.btn_Close.Size = New System.Drawing.Size(EnumLookup.GetInt(310396), EnumLookup.GetInt(310400))
        Me.btn_Close.TabIndex = EnumLookup.GetInt(310404)
        Me.btn_Close.Text = ManifestDataHolder.GetString2(24582)
        Me.btn_Close.UseVisualStyleBackColor = EnumLookup.GetInt(310408) <> 0
        '
        'btn_Clear
        '
        Me.btn_Clear.Image = CType(resources.GetObject(ManifestDataHolder.GetString2(382328)), System.Drawing.Image)
        Me.btn_Clear.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(26693), EnumLookup.DecodeFloat(310412), CType(EnumLookup.GetInt(310416), System.Drawing.FontStyle), CType(EnumLookup.GetInt(310420), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(310424), Byte))
        Me.btn_Clear.Location = New System.Drawing.Point(EnumLookup.GetInt(310428), EnumLookup.GetInt(310432))
        Me.btn_Clear.Name = ManifestDataHolder.GetString2(382379)
        Me.btn_Clear.Size = New System.Drawing.Size(EnumLookup.GetInt(310436), EnumLookup.GetInt(310440))
        Me.btn_Clear.TabIndex = EnumLookup.GetInt(310444)
        Me.btn_Clear.Text = ManifestDataHolder.GetString2(145814)
        Me.btn_Clear.UseVisualStyleBackColor = EnumLookup.GetInt(310448) <> 0
        '
        'Label4
        '
        Me.Label4.AutoSize = EnumLookup.GetInt(310452) <> 0
        Me.Label4.Font = New System.Drawing.Font(ManifestDataHolder.GetString2(382398), EnumLookup.DecodeFloat(310456), CType(EnumLookup.GetInt(310460), System.Drawing.FontStyle), CType(EnumLookup.GetInt(310464), System.Drawing.GraphicsUnit), CType(EnumLookup.GetInt(310468), Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(EnumLookup.GetInt(310472), EnumLookup.GetInt(310476))
        Me.Label4.Name = ManifestDataHolder.GetString2(8943)
        Me.Label4.Size = New System.Drawing.Size(EnumLookup.GetInt(310480), EnumLookup.GetInt(310484))
        Me.Label4.TabIndex = EnumLookup.GetInt(310488)
        Me.Label4.Text = ManifestDataHolder.GetString2(382427)
        '
        'frm_PlanAlias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(EnumLookup.DecodeFloat(310492), EnumLookup.DecodeFloat(310496))
        Me.AutoScaleMode = CType(EnumLookup.GetInt(310500), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(EnumLookup.GetInt(310504), EnumLookup.GetInt(310508))
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Clear)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.Lst_Plans)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_Type)
        Me.Controls.Add(Me.Label2)
        Me.Name = ManifestDataHolder.GetString2(430411)
        Me.StartPosition = CType(EnumLookup.GetInt(310512), System.Windows.Forms.FormStartPosition)
        Me.Text = ManifestDataHolder.GetString2(430438)
        Me.TopMost = EnumLookup.GetInt(310516) <> 0
        Me.ResumeLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_Type As WebControl.WebCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Name As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Lst_Plans As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Clear As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
