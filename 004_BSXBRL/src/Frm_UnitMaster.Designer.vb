<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_UnitMaster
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_UnitMaster))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Name = New Microsoft.Web.WebUtil.WebTextBox()
        Me.txt_Add = New Microsoft.Web.WebUtil.WebTextBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.clm_UnitName = New System.Windows.Forms.ColumnHeader()
        Me.clm_UnitAddress = New System.Windows.Forms.ColumnHeader()
        Me.clm_Id = New System.Windows.Forms.ColumnHeader()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(89, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 15)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Enter your Company Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 15)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Select your Unit"
        '
        'txt_Name
        '
        Me.txt_Name.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_Name.BackColor = System.Drawing.Color.White
        Me.txt_Name.Backcolor1 = System.Drawing.Color.White
        Me.txt_Name.ConnectToListView = False
        Me.txt_Name.CustomInputTypeString = Nothing
        Me.txt_Name.EnterColor = System.Drawing.Color.White
        Me.txt_Name.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Name.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Name.ForeColor = System.Drawing.Color.Black
        Me.txt_Name.HelpString = ""
        Me.txt_Name.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.CharactersOnly
        Me.txt_Name.IsValidated = False
        Me.txt_Name.LeaveColor = System.Drawing.Color.White
        Me.txt_Name.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Name.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Name.ListView = Nothing
        Me.txt_Name.Location = New System.Drawing.Point(89, 45)
        Me.txt_Name.MandatoryColor = System.Drawing.Color.Tomato
        Me.txt_Name.MandatoryField = True
        Me.txt_Name.Max = 0
        Me.txt_Name.Min = 0
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.OnEnterBackMoveFocus = True
        Me.txt_Name.OnLeftRightMoveFocus = False
        Me.txt_Name.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Name.RegularExpression = Nothing
        Me.txt_Name.RegularExpressionErrorMessage = Nothing
        Me.txt_Name.SearchColumnIndex = 0
        Me.txt_Name.ShowHelp = False
        Me.txt_Name.ShowMessage = False
        Me.txt_Name.Size = New System.Drawing.Size(474, 24)
        Me.txt_Name.TabIndex = 15
        '
        'txt_Add
        '
        Me.txt_Add.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.None
        Me.txt_Add.BackColor = System.Drawing.Color.White
        Me.txt_Add.Backcolor1 = System.Drawing.Color.White
        Me.txt_Add.ConnectToListView = False
        Me.txt_Add.CustomInputTypeString = Nothing
        Me.txt_Add.EnterColor = System.Drawing.Color.White
        Me.txt_Add.EnterFocusColor = System.Drawing.Color.WhiteSmoke
        Me.txt_Add.EnterForeColor = System.Drawing.Color.Black
        Me.txt_Add.ForeColor = System.Drawing.Color.Black
        Me.txt_Add.HelpString = ""
        Me.txt_Add.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.None
        Me.txt_Add.IsValidated = False
        Me.txt_Add.LeaveColor = System.Drawing.Color.White
        Me.txt_Add.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_Add.LeaveForeColor = System.Drawing.Color.Black
        Me.txt_Add.ListView = Nothing
        Me.txt_Add.Location = New System.Drawing.Point(89, 136)
        Me.txt_Add.MandatoryColor = System.Drawing.Color.Tomato
        Me.txt_Add.MandatoryField = False
        Me.txt_Add.Max = 0
        Me.txt_Add.Min = 0
        Me.txt_Add.Multiline = True
        Me.txt_Add.Name = "txt_Add"
        Me.txt_Add.OnEnterBackMoveFocus = True
        Me.txt_Add.OnLeftRightMoveFocus = False
        Me.txt_Add.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.None
        Me.txt_Add.RegularExpression = Nothing
        Me.txt_Add.RegularExpressionErrorMessage = Nothing
        Me.txt_Add.SearchColumnIndex = 0
        Me.txt_Add.ShowHelp = False
        Me.txt_Add.ShowMessage = False
        Me.txt_Add.Size = New System.Drawing.Size(474, 64)
        Me.txt_Add.TabIndex = 17
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clm_UnitName, Me.clm_UnitAddress, Me.clm_Id})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(89, 248)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(474, 90)
        Me.ListView1.TabIndex = 19
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'clm_UnitName
        '
        Me.clm_UnitName.Text = "Enter your Company Name"
        Me.clm_UnitName.Width = 150
        '
        'clm_UnitAddress
        '
        Me.clm_UnitAddress.Text = "Address"
        Me.clm_UnitAddress.Width = 280
        '
        'clm_Id
        '
        Me.clm_Id.Text = "Id"
        Me.clm_Id.Width = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(89, 223)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 18)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "List of Unit(s)"
        '
        'btn_Save
        '
        Me.btn_Save.BackgroundImage = CType(resources.GetObject("btn_Save.BackgroundImage"), System.Drawing.Image)
        Me.btn_Save.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Image = Global.App.ImageResources.save1
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Save.Location = New System.Drawing.Point(245, 207)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(157, 35)
        Me.btn_Save.TabIndex = 28
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.BackgroundImage = CType(resources.GetObject("btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.btn_Close.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Close.Image = Global.App.ImageResources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Close.Location = New System.Drawing.Point(408, 207)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(155, 35)
        Me.btn_Close.TabIndex = 29
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(578, 22)
        Me.Label20.TabIndex = 38
        Me.Label20.Tag = "Header"
        Me.Label20.Text = "Unit Creation"
        '
        'Frm_UnitMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 350)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.txt_Add)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_UnitMaster"
        Me.Text = "List of Unit(s)"
        Me.TopMost = True
        Me.ResumeLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Name As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Add As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents clm_UnitName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_UnitAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents clm_Id As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
