<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_HybridInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_HybridInfo))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Name = New Microsoft.Web.WebUtil.WebTextBox()
        Me.Lst_Plans = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Clear = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("A Logical Art", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Hybrid Name :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("A Logical Art", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(180, 22)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Taxonomy :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Name
        '
        Me.txt_Name.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_Name.Backcolor = System.Drawing.SystemColors.Window
        Me.txt_Name.Backcolor1 = System.Drawing.SystemColors.Window
        Me.txt_Name.ConnectToListView = False
        Me.txt_Name.CustomInputTypeString = Nothing
        Me.txt_Name.EnterColor = System.Drawing.SystemColors.Window
        Me.txt_Name.EnterFocusColor = System.Drawing.SystemColors.InactiveBorder
        Me.txt_Name.EnterForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Name.HelpString = ""
        Me.txt_Name.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TEXT
        Me.txt_Name.IsValidated = False
        Me.txt_Name.LeaveColor = System.Drawing.SystemColors.Window
        Me.txt_Name.LeaveFocusColor = System.Drawing.SystemColors.Window
        Me.txt_Name.LeaveForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Name.ListView = Nothing
        Me.txt_Name.Location = New System.Drawing.Point(174, 8)
        Me.txt_Name.MandatoryColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(149, Byte), Integer))
        Me.txt_Name.MandatoryField = False
        Me.txt_Name.Max = 0.0R
        Me.txt_Name.Min = 0.0R
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.OnEnterBackMoveFocus = False
        Me.txt_Name.OnLeftRightMoveFocus = False
        Me.txt_Name.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.PRECISION4
        Me.txt_Name.RegularExpression = Nothing
        Me.txt_Name.RegularExpressionErrorMessage = Nothing
        Me.txt_Name.SearchColumnIndex = 0
        Me.txt_Name.ShowHelp = False
        Me.txt_Name.ShowMessage = False
        Me.txt_Name.Size = New System.Drawing.Size(374, 23)
        Me.txt_Name.TabIndex = 1
        '
        'Lst_Plans
        '
        Me.Lst_Plans.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.Lst_Plans.FullRowSelect = True
        Me.Lst_Plans.Location = New System.Drawing.Point(3, 101)
        Me.Lst_Plans.Name = "Lst_Plans"
        Me.Lst_Plans.Size = New System.Drawing.Size(560, 166)
        Me.Lst_Plans.TabIndex = 47
        Me.Lst_Plans.UseCompatibleStateImageBehavior = False
        Me.Lst_Plans.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "8786"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = Global.App.EnumLookup.GetInt(233028)
        '
        'btn_Save
        '
        Me.btn_Save.Image = CType(resources.GetObject("btn_Save.Image"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font(Global.App.ManifestDataHolder.GetString2(26693), Global.App.EnumLookup.DecodeFloat(233032), CType(Global.App.EnumLookup.GetInt(233036), System.Drawing.FontStyle), CType(Global.App.EnumLookup.GetInt(233040), System.Drawing.GraphicsUnit), CType(Global.App.EnumLookup.GetInt(233044), Byte))
        Me.btn_Save.Location = New System.Drawing.Point(449, 68)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(116, 29)
        Me.btn_Save.TabIndex = 48
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Image = CType(resources.GetObject("btn_Close.Image"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font(Global.App.ManifestDataHolder.GetString2(26693), Global.App.EnumLookup.DecodeFloat(233072), CType(Global.App.EnumLookup.GetInt(233076), System.Drawing.FontStyle), CType(Global.App.EnumLookup.GetInt(233080), System.Drawing.GraphicsUnit), CType(Global.App.EnumLookup.GetInt(233084), Byte))
        Me.btn_Close.Location = New System.Drawing.Point(283, 273)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(116, 29)
        Me.btn_Close.TabIndex = 49
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Clear
        '
        Me.btn_Clear.Image = CType(resources.GetObject("btn_Clear.Image"), System.Drawing.Image)
        Me.btn_Clear.Font = New System.Drawing.Font(Global.App.ManifestDataHolder.GetString2(26693), Global.App.EnumLookup.DecodeFloat(233112), CType(Global.App.EnumLookup.GetInt(233116), System.Drawing.FontStyle), CType(Global.App.EnumLookup.GetInt(233120), System.Drawing.GraphicsUnit), CType(Global.App.EnumLookup.GetInt(233124), Byte))
        Me.btn_Clear.Location = New System.Drawing.Point(3, 273)
        Me.btn_Clear.Name = "btn_Clear"
        Me.btn_Clear.Size = New System.Drawing.Size(116, 29)
        Me.btn_Clear.TabIndex = 50
        Me.btn_Clear.Text = "Clear"
        Me.btn_Clear.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("A Logical Art", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(0, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(470, 16)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Select Plans :"
        '
        'frm_HybridInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 310)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Clear)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.Lst_Plans)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frm_HybridInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hybrid Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_Name As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Lst_Plans As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents btn_Save As Button
    Friend WithEvents btn_Close As Button
    Friend WithEvents btn_Clear As Button
    Friend WithEvents Label4 As Label
End Class
