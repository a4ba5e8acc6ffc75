<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SearchTaxTag
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.clm_Path = New System.Windows.Forms.ColumnHeader()
        Me.txt_Search = New Microsoft.Web.WebUtil.WebTextBox()
        Me.cm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2, Me.clm_Path})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(0, 93)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(1186, 485)
        Me.ListView1.TabIndex = 63
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tag Name"
        Me.ColumnHeader1.Width = 207
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 2
        Me.ColumnHeader3.Text = "Label"
        Me.ColumnHeader3.Width = 50
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = "STD Label1"
        Me.ColumnHeader2.Width = 653
        '
        'clm_Path
        '
        Me.clm_Path.Text = "Hierarchy"
        Me.clm_Path.Width = 266
        '
        'txt_Search
        '
        Me.txt_Search.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.ALL
        Me.txt_Search.BackColor = System.Drawing.Color.White
        Me.txt_Search.Backcolor1 = System.Drawing.Color.White
        Me.txt_Search.ConnectToListView = True
        Me.txt_Search.CustomInputTypeString = Nothing
        Me.txt_Search.EnterColor = System.Drawing.Color.White
        Me.txt_Search.EnterFocusColor = System.Drawing.Color.LightYellow
        Me.txt_Search.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Search.ForeColor = System.Drawing.Color.Black
        Me.txt_Search.HelpString = ""
        Me.txt_Search.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.SZ_STRING_ALL
        Me.txt_Search.IsValidated = False
        Me.txt_Search.LeaveColor = System.Drawing.Color.White
        Me.txt_Search.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Search.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Search.ListView = Nothing
        Me.txt_Search.Location = New System.Drawing.Point(541, 57)
        Me.txt_Search.MandatoryColor = System.Drawing.Color.LightBlue
        Me.txt_Search.MandatoryField = False
        Me.txt_Search.Max = CType(0, Long)
        Me.txt_Search.Min = CType(0, Long)
        Me.txt_Search.Name = "txt_Search"
        Me.txt_Search.OnEnterBackMoveFocus = False
        Me.txt_Search.OnLeftRightMoveFocus = False
        Me.txt_Search.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.SZ_0
        Me.txt_Search.RegularExpression = Nothing
        Me.txt_Search.RegularExpressionErrorMessage = Nothing
        Me.txt_Search.SearchColumnIndex = 0
        Me.txt_Search.ShowHelp = False
        Me.txt_Search.ShowMessage = False
        Me.txt_Search.Size = New System.Drawing.Size(100, 20)
        Me.txt_Search.TabIndex = 74
        '
        'cm
        '
        Me.cm.Name = "cm"
        Me.cm.Size = New System.Drawing.Size(61, 4)
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = CType(12103679, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 0
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.NoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.ttStandard
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 0
        Me.WebCombo1.BaloonToolTip = CBalloonToolTip1
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.Color.LightYellow
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.ItemHeight = 13
        Me.WebCombo1.LeaveColor = System.Drawing.Color.White
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(426, 8)
        Me.WebCombo1.MaxDropDownItems = 20
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(215, 21)
        Me.WebCombo1.TabIndex = 76
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        Me.WebCombo1.Visible = False
        '
        'Frm_SearchTaxTag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1186, 578)
        Me.Controls.Add(Me.txt_Search)
        Me.Controls.Add(Me.WebCombo1)
        Me.Controls.Add(Me.ListView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SearchTaxTag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search Tag"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents clm_Path As ColumnHeader
    Public WithEvents txt_Search As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents cm As ContextMenuStrip
    Friend WithEvents WebCombo1 As WebControl.WebCombo
End Class
