Imports RemoteClass
Imports WebControlCS
Imports WebControl
Imports System
Imports System.Windows.Forms
Imports System.Web
Imports System.EventArgs

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class login
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a borderless, top-most login screen whose controls are all built in
    ''' InitializeComponents. The caller then passes an open type to sendoption, which also applies
    ''' the current theme and tooltips. That stored value decides what closing does: OnFormClosing
    ''' stops the process for 0, and otherwise OnFormClosed disposes the form. The company combo and
    ''' customer id box share one location, so which one shows depends on code that sets visibility
    ''' elsewhere.
    ''' </summary>
    Dim _compTable As DataTable
    ''' <summary>
    ''' Stays 0 until sendoption sets it, and 0 makes closing this form end the whole program.
    ''' </summary>
    Dim _openType As Integer = 0
    ''' <summary>
    ''' The thread object is created with each form instance, bound to RunStartupCheck, but it runs
    ''' only once Start is called on it.
    ''' </summary>
    Dim _worker As New System.Threading.Thread(AddressOf RunStartupCheck)
    Dim _remoteServer As New RemoteServer
    Dim _validated As Boolean = False
    Dim _flagOne As Boolean = False
    Dim _compCreated As Boolean = True
    Dim _flagTwo As Boolean = False
    Dim _flagThree As Boolean = False

    Public Sub New()
        InitializeComponents()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call always runs, so the form's window and controls are released even when no
        ' component container was created.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponents()
        Me._components = New System.ComponentModel.Container()
        Dim CBalloonToolTip1 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim CBalloonToolTip2 As Microsoft.Web.WebUtil.CBalloonToolTip = New Microsoft.Web.WebUtil.CBalloonToolTip()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(login))
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.btn_Reg = New System.Windows.Forms.Button()
        Me.txt_login = New System.Windows.Forms.TextBox()
        Me.btn_create = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_login = New System.Windows.Forms.Button()
        Me.txt_cdkey = New System.Windows.Forms.TextBox()
        Me.txt_registrationid = New System.Windows.Forms.TextBox()
        Me.txt_customerid = New System.Windows.Forms.TextBox()
        Me.cmb_Year = New WebControl.WebCombo()
        Me.txt_Password = New Microsoft.Web.WebUtil.WebTextBox()
        Me.cmb_Comp = New WebControl.WebCombo()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'btn_Reg
        '
        Me.btn_Reg.BackColor = System.Drawing.Color.Transparent
        Me.btn_Reg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Reg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Reg.ForeColor = System.Drawing.SystemColors.Control
        Me.btn_Reg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Reg.Location = New System.Drawing.Point(988, 252)
        Me.btn_Reg.Name = "btn_Reg"
        Me.btn_Reg.Size = New System.Drawing.Size(208, 27)
        Me.btn_Reg.TabIndex = 9
        Me.btn_Reg.Text = " I have registration code"
        Me.btn_Reg.UseVisualStyleBackColor = False
        Me.btn_Reg.Visible = False
        '
        'txt_login
        '
        Me.txt_login.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_login.Location = New System.Drawing.Point(988, 333)
        Me.txt_login.Name = "txt_login"
        Me.txt_login.Size = New System.Drawing.Size(208, 22)
        Me.txt_login.TabIndex = 44
        '
        'btn_create
        '
        Me.btn_create.BackColor = System.Drawing.Color.Transparent
        Me.btn_create.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_create.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_create.ForeColor = System.Drawing.SystemColors.Control
        Me.btn_create.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_create.Location = New System.Drawing.Point(988, 295)
        Me.btn_create.Name = "btn_create"
        Me.btn_create.Size = New System.Drawing.Size(208, 27)
        Me.btn_create.TabIndex = 45
        Me.btn_create.Text = "Create New Company"
        Me.btn_create.UseVisualStyleBackColor = False
        '
        'btn_close
        '
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_close.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btn_close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_close.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_close.ForeColor = System.Drawing.SystemColors.Control
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_close.Location = New System.Drawing.Point(988, 409)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(99, 27)
        Me.btn_close.TabIndex = 49
        Me.btn_close.Text = "Quit"
        Me.btn_close.UseVisualStyleBackColor = False
        '
        'btn_login
        '
        Me.btn_login.BackColor = System.Drawing.Color.Transparent
        Me.btn_login.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_login.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_login.ForeColor = System.Drawing.SystemColors.Control
        Me.btn_login.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_login.Location = New System.Drawing.Point(1093, 409)
        Me.btn_login.Name = "btn_login"
        Me.btn_login.Size = New System.Drawing.Size(103, 27)
        Me.btn_login.TabIndex = 48
        Me.btn_login.Text = "Login"
        Me.btn_login.UseVisualStyleBackColor = False
        '
        'txt_cdkey
        '
        Me.txt_cdkey.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_cdkey.Location = New System.Drawing.Point(988, 195)
        Me.txt_cdkey.Name = "txt_cdkey"
        Me.txt_cdkey.ReadOnly = True
        Me.txt_cdkey.Size = New System.Drawing.Size(208, 22)
        Me.txt_cdkey.TabIndex = 50
        '
        'txt_registrationid
        '
        Me.txt_registrationid.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_registrationid.Location = New System.Drawing.Point(988, 170)
        Me.txt_registrationid.Name = "txt_registrationid"
        Me.txt_registrationid.ReadOnly = True
        Me.txt_registrationid.Size = New System.Drawing.Size(208, 22)
        Me.txt_registrationid.TabIndex = 51
        '
        'txt_customerid
        '
        Me.txt_customerid.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_customerid.Location = New System.Drawing.Point(988, 145)
        Me.txt_customerid.Name = "txt_customerid"
        Me.txt_customerid.ReadOnly = True
        Me.txt_customerid.Size = New System.Drawing.Size(208, 22)
        Me.txt_customerid.TabIndex = 52
        '
        'cmb_Year
        '
        Me.cmb_Year.BackColor = System.Drawing.SystemColors.ButtonFace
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
        CBalloonToolTip1.VisibleTime = 5000
        Me.cmb_Year.BaloonToolTip = (CBalloonToolTip1)
        Me.cmb_Year.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Year.EnterColor = System.Drawing.Color.White
        Me.cmb_Year.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Year.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Year.ForeColor = System.Drawing.Color.Black
        Me.cmb_Year.FormattingEnabled = True
        Me.cmb_Year.Items.AddRange(New Object() {"2009", "2010", "2011", "2012", "2013", "2014", "2015", "2016", "2017", "2018", "2019", "2020", "2021", "2022", "2023", "2024"})
        Me.cmb_Year.LeaveColor = System.Drawing.SystemColors.ButtonFace
        Me.cmb_Year.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Year.Location = New System.Drawing.Point(988, 120)
        Me.cmb_Year.Name = "cmb_Year"
        Me.cmb_Year.Size = New System.Drawing.Size(208, 22)
        Me.cmb_Year.TabIndex = 53
        Me.cmb_Year.Text_Align = WebControl.WebCombo.MText_Align.LEFT
        '
        'txt_Password
        '
        Me.txt_Password.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE
        Me.txt_Password.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txt_Password.Backcolor1 = System.Drawing.SystemColors.ButtonFace
        Me.txt_Password.ConnectToListView = False
        Me.txt_Password.CustomInputTypeString = Nothing
        Me.txt_Password.EnterColor = System.Drawing.SystemColors.ButtonFace
        Me.txt_Password.EnterFocusColor = System.Drawing.Color.White
        Me.txt_Password.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Password.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Password.ForeColor = System.Drawing.Color.Black
        Me.txt_Password.HelpString = ""
        Me.txt_Password.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.ALL_NORMAL_CHAR_NUMBERS
        Me.txt_Password.IsValidated = False
        Me.txt_Password.LeaveColor = System.Drawing.SystemColors.ButtonFace
        Me.txt_Password.LeaveFocusColor = System.Drawing.SystemColors.ButtonFace
        Me.txt_Password.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Password.ListView = Nothing
        Me.txt_Password.Location = New System.Drawing.Point(988, 220)
        Me.txt_Password.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_Password.MandatoryField = False
        Me.txt_Password.Max = Nothing
        Me.txt_Password.Min = Nothing
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.OnEnterBackMoveFocus = False
        Me.txt_Password.OnLeftRightMoveFocus = False
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txt_Password.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE
        Me.txt_Password.RegularExpression = Nothing
        Me.txt_Password.RegularExpressionErrorMessage = Nothing
        Me.txt_Password.SearchColumnIndex = 0
        Me.txt_Password.ShowHelp = False
        Me.txt_Password.ShowMessage = False
        Me.txt_Password.Size = New System.Drawing.Size(208, 22)
        Me.txt_Password.TabIndex = 54
        '
        'cmb_Comp
        '
        Me.cmb_Comp.BackColor = System.Drawing.SystemColors.ButtonFace
        CBalloonToolTip2.BackColor = CType(0, Long)
        CBalloonToolTip2.Centered = False
        CBalloonToolTip2.DelayTime = 500
        CBalloonToolTip2.ForeColor = CType(0, Long)
        CBalloonToolTip2.Icon = Microsoft.Web.WebUtil.CBalloonToolTip.ttIconType.TTNoIcon
        CBalloonToolTip2.PopupOnDemand = False
        CBalloonToolTip2.Style = Microsoft.Web.WebUtil.CBalloonToolTip.ttStyleEnum.TTBalloon
        CBalloonToolTip2.TipFont = Nothing
        CBalloonToolTip2.TipText = Nothing
        CBalloonToolTip2.Title = Nothing
        CBalloonToolTip2.VisibleTime = 5000
        Me.cmb_Comp.BaloonToolTip = (CBalloonToolTip2)
        Me.cmb_Comp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_Comp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Comp.DropDownWidth = 300
        Me.cmb_Comp.EnterColor = System.Drawing.Color.White
        Me.cmb_Comp.EnterForeColor = System.Drawing.Color.Black
        Me.cmb_Comp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Comp.ForeColor = System.Drawing.Color.Black
        Me.cmb_Comp.FormattingEnabled = True
        Me.cmb_Comp.IntegralHeight = False
        Me.cmb_Comp.ItemHeight = 13
        Me.cmb_Comp.LeaveColor = System.Drawing.SystemColors.ButtonFace
        Me.cmb_Comp.LeaveForeColor = System.Drawing.Color.Black
        Me.cmb_Comp.Location = New System.Drawing.Point(988, 145)
        Me.cmb_Comp.MaxDropDownItems = 10
        Me.cmb_Comp.Name = "cmb_Comp"
        Me.cmb_Comp.OnLeftRightMoveFocus = False
        Me.cmb_Comp.Size = New System.Drawing.Size(208, 21)
        Me.cmb_Comp.TabIndex = 47
        Me.cmb_Comp.Text_Align = WebControl.WebCombo.MText_Align.LEFT
        '
        'login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.App.ImageResources.LoginPageNew
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1198, 444)
        Me.Controls.Add(Me.txt_customerid)
        Me.Controls.Add(Me.txt_registrationid)
        Me.Controls.Add(Me.txt_cdkey)
        Me.Controls.Add(Me.btn_Reg)
        Me.Controls.Add(Me.cmb_Year)
        Me.Controls.Add(Me.btn_login)
        Me.Controls.Add(Me.txt_login)
        Me.Controls.Add(Me.txt_Password)
        Me.Controls.Add(Me.btn_create)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.cmb_Comp)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "login"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses on other members attach to these controls' events without
    ''' explicit AddHandler calls.
    ''' </summary>
    Friend WithEvents btn_create As System.Windows.Forms.Button
    Friend WithEvents cmb_Comp As WebControl.WebCombo
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents txt_Password As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_login As System.Windows.Forms.Button
    Friend WithEvents txt_login As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btn_Reg As System.Windows.Forms.Button
    Friend WithEvents cmb_Year As WebControl.WebCombo
    Friend WithEvents txt_cdkey As System.Windows.Forms.TextBox
    Friend WithEvents txt_registrationid As System.Windows.Forms.TextBox
    Friend WithEvents txt_customerid As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Call this before the form is closed, since the open type chosen here decides whether closing
    ''' ends the program.
    ''' </summary>
    Public Sub sendoption(ByVal opentype As Integer)
        ' Stored first, so a close raised while the theme is being applied already sees the
        ' caller's open type.
        Me._openType = opentype
        Dim myResize As FormResizer.FormResizer = New FormResizer.FormResizer()
        App.AppSettings.CurrentTheme.ApplyThemeToForm(Me, App.AppSettings.MaxRetries)
        App.SessionState.SetToolTip(Me)
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' End stops the process at once, so this close is never handled further, matching closing
        ' the screen at startup.
        If _openType = 0 Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Dispose(True) runs the override above, which frees the container holding Timer1 before the
    ''' base form is released.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Reached only for a nonzero open type.
        Dispose(True)
    End Sub
End Class
