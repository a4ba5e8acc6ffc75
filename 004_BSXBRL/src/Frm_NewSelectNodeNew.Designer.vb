<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_NewSelectNodeNew
    Inherits System.Windows.Forms.Form

    'Form referenckl Õî Dispose getoodel tÑõtab komponentide kustutamise
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Windows Form Designer jaoks vajalik
    Private components As System.ComponentModel.IContainer

    'NOTE: Järgnev protseduur tarvitseb Windows Form Designer´i jaoks
    'Seda saab muuta Windows Form Designer abil.  
    'Ãrge proovige muuta seda kooditoimetaja abil.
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
        Me.Label1 = New Global.System.Windows.Forms.Label()
        Me.WebCombo1 = New WebControl.WebCombo()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2, Me.clm_Path})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(6, 37)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(764, 169)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 2
        Me.ColumnHeader3.Text = "Name"
        Me.ColumnHeader3.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = "Label"
        Me.ColumnHeader2.Width = 200
        '
        'clm_Path
        '
        Me.clm_Path.Text = "Path"
        Me.clm_Path.Width = 0
        '
        'txt_Search
        '
        Me.txt_Search.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_Search.BackColor = System.Drawing.Color.White
        Me.txt_Search.Backcolor1 = System.Drawing.Color.White
        Me.txt_Search.ConnectToListView = True
        Me.txt_Search.CustomInputTypeString = Nothing
        Me.txt_Search.EnterColor = System.Drawing.Color.White
        Me.txt_Search.EnterFocusColor = System.Drawing.Color.Yellow
        Me.txt_Search.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Search.ForeColor = System.Drawing.Color.Black
        Me.txt_Search.HelpString = ""
        Me.txt_Search.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.Statics
        Me.txt_Search.IsValidated = False
        Me.txt_Search.LeaveColor = System.Drawing.Color.White
        Me.txt_Search.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Search.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Search.ListView = Nothing
        Me.txt_Search.Location = New System.Drawing.Point(6, 5)
        Me.txt_Search.MandatoryColor = System.Drawing.SystemColors.Info
        Me.txt_Search.MandatoryField = False
        Me.txt_Search.Max = 0D
        Me.txt_Search.Min = 0D
        Me.txt_Search.Name = "txt_Search"
        Me.txt_Search.OnEnterBackMoveFocus = False
        Me.txt_Search.OnLeftRightMoveFocus = False
        Me.txt_Search.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Search.RegularExpression = Nothing
        Me.txt_Search.RegularExpressionErrorMessage = Nothing
        Me.txt_Search.SearchColumnIndex = 0
        Me.txt_Search.ShowHelp = False
        Me.txt_Search.ShowMessage = False
        Me.txt_Search.Size = New System.Drawing.Size(764, 26)
        Me.txt_Search.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 214)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "DataTypeName:"
        Me.Label1.Visible = False
        '
        'WebCombo1
        '
        Me.WebCombo1.BackColor = System.Drawing.Color.White
        CBalloonToolTip1.BackColor = CType(0, Long)
        CBalloonToolTip1.Centered = False
        CBalloonToolTip1.DelayTime = 500
        CBalloonToolTip1.ForeColor = CType(0, Long)
        CBalloonToolTip1.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip1.PopupOnDemand = False
        CBalloonToolTip1.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip1.TipFont = Nothing
        CBalloonToolTip1.TipText = Nothing
        CBalloonToolTip1.Title = Nothing
        CBalloonToolTip1.VisibleTime = 2000
        Me.WebCombo1.BaloonToolTip = CBalloonToolTip1
        Me.WebCombo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WebCombo1.EnterColor = System.Drawing.Color.Yellow
        Me.WebCombo1.EnterForeColor = System.Drawing.Color.Black
        Me.WebCombo1.ForeColor = System.Drawing.Color.Black
        Me.WebCombo1.FormattingEnabled = True
        Me.WebCombo1.ItemHeight = 13
        Me.WebCombo1.LeaveColor = System.Drawing.Color.White
        Me.WebCombo1.LeaveForeColor = System.Drawing.Color.Black
        Me.WebCombo1.Location = New System.Drawing.Point(6, 211)
        Me.WebCombo1.MaxDropDownItems = 20
        Me.WebCombo1.Name = "WebCombo1"
        Me.WebCombo1.Size = New System.Drawing.Size(764, 21)
        Me.WebCombo1.TabIndex = 11
        Me.WebCombo1.Text_Align = WebControl.WebCombo.MText_Align.Left
        Me.WebCombo1.Visible = False
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.Black
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.DimGray
        Me.GradientPanel1.Gradient.Start = System.Drawing.SystemColors.ControlDarkDark
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.GradientPanel1.Location = New System.Drawing.Point(-1, 4)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(120, 27)
        Me.GradientPanel1.TabIndex = 10
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.Transparent
        Me.FormCaption1.ControlBox = False
        Me.FormCaption1.Location = New System.Drawing.Point(6, 5)
        Me.FormCaption1.MaximizeBox = False
        Me.FormCaption1.MinimizeBox = False
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(764, 30)
        Me.FormCaption1.TabIndex = 0
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'Frm_NewSelectNode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 249)
        Me.Controls.Add(Me.txt_Search)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.WebCombo1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Frm_NewSelectNode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Basic element property"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents clm_Path As ColumnHeader
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Public WithEvents txt_Search As Microsoft.Web.WebUtil.WebTextBox
End Class
