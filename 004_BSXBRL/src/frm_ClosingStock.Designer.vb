<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_ClosingStock
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GradientPanel1 = New WebControlCS.RegionControl.WebGradientPanel()
        Me.FormCaption1 = New WebControlCS.RegionControl.WebCaptionForm()
        Me.FormRegionExtenderProvider1 = New WebControlCS.RegionControl.RegionExtender(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_ClosingStock = New Microsoft.Web.WebUtil.WebTextBox()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GradientPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(118, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.GradientPanel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GradientPanel1.Controls.Add(Me.btn_Close)
        Me.GradientPanel1.Controls.Add(Me.btn_Save)
        Me.GradientPanel1.Controls.Add(Me.txt_ClosingStock)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.CornerType = WebControlCS.RegionControl.CornerType.All
        Me.GradientPanel1.Gradient.End = System.Drawing.Color.CadetBlue
        Me.GradientPanel1.Gradient.Start = System.Drawing.Color.CadetBlue
        Me.GradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.[Horizontal]
        Me.GradientPanel1.Location = New System.Drawing.Point(3, 40)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(346, 76)
        Me.GradientPanel1.TabIndex = 0
        '
        'FormCaption1
        '
        Me.FormCaption1.BackColor = System.Drawing.Color.CadetBlue
        Me.FormCaption1.ControlBox = True
        Me.FormCaption1.Location = New System.Drawing.Point(3, 8)
        Me.FormCaption1.MaximizeBox = True
        Me.FormCaption1.MinimizeBox = True
        Me.FormCaption1.Name = "FormCaption1"
        Me.FormCaption1.Size = New System.Drawing.Size(346, 33)
        Me.FormCaption1.TabIndex = 1
        '
        'FormRegionExtenderProvider1
        '
        Me.FormRegionExtenderProvider1.Form = Me
        Me.FormRegionExtenderProvider1.ShowFormAsRegion = True
        '
        'Label1
        '
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("Palatino Linotype", 10.2!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 27)
        Me.Label1.TabIndex = 130
        Me.Label1.Text = "  Closing Stock"
        '
        'txt_ClosingStock
        '
        Me.txt_ClosingStock.AutoFormat = Microsoft.Web.WebUtil.WebTextBox.AUTOFORMAT_SETTINGS.NONE_FORMAT
        Me.txt_ClosingStock.BackColor = System.Drawing.Color.White
        Me.txt_ClosingStock.Backcolor1 = System.Drawing.Color.White
        Me.txt_ClosingStock.ConnectToListView = False
        Me.txt_ClosingStock.CustomInputTypeString = Nothing
        Me.txt_ClosingStock.EnterColor = System.Drawing.Color.White
        Me.txt_ClosingStock.EnterFocusColor = System.Drawing.SystemColors.Info
        Me.txt_ClosingStock.EnterForeColor = System.Drawing.SystemColors.ControlText
        Me.txt_ClosingStock.HelpString = ""
        Me.txt_ClosingStock.InputType = Microsoft.Web.WebUtil.WebTextBox.INPUTTYPES_SETTINGS.TYPEFLOAT
        Me.txt_ClosingStock.IsValidated = False
        Me.txt_ClosingStock.LeaveColor = System.Drawing.Color.White
        Me.txt_ClosingStock.LeaveFocusColor = System.Drawing.Color.White
        Me.txt_ClosingStock.LeaveForeColor = System.Drawing.SystemColors.ControlText
        Me.txt_ClosingStock.ListView = Nothing
        Me.txt_ClosingStock.Location = New System.Drawing.Point(201, 8)
        Me.txt_ClosingStock.MandatoryColor = System.Drawing.Color.Yellow
        Me.txt_ClosingStock.MandatoryField = False
        Me.txt_ClosingStock.Max = -9.0R
        Me.txt_ClosingStock.Min = -1.0R
        Me.txt_ClosingStock.Name = "txt_ClosingStock"
        Me.txt_ClosingStock.OnEnterBackMoveFocus = False
        Me.txt_ClosingStock.OnLeftRightMoveFocus = False
        Me.txt_ClosingStock.Precision = Microsoft.Web.WebUtil.WebTextBox.PRECISION_SETTINGS.NONE_PRECISION
        Me.txt_ClosingStock.RegularExpression = Nothing
        Me.txt_ClosingStock.RegularExpressionErrorMessage = Nothing
        Me.txt_ClosingStock.SearchColumnIndex = 0
        Me.txt_ClosingStock.ShowHelp = False
        Me.txt_ClosingStock.ShowMessage = False
        Me.txt_ClosingStock.Size = New System.Drawing.Size(136, 27)
        Me.txt_ClosingStock.TabIndex = 0
        Me.txt_ClosingStock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_Close
        '
        Me.btn_Close.Image = Global.App.ImageResources.close_2
        Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Close.Location = New System.Drawing.Point(168, 44)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(77, 30)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Image = Global.App.ImageResources.save1
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.Location = New System.Drawing.Point(86, 44)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(77, 30)
        Me.btn_Save.TabIndex = 0
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'frm_ClosingStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 119)
        Me.Controls.Add(Me.FormCaption1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_ClosingStock"
        Me.Text = "frm_ClosingStock"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents txt_ClosingStock As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents FormCaption1 As WebControlCS.RegionControl.WebCaptionForm
    Friend WithEvents FormRegionExtenderProvider1 As WebControlCS.RegionControl.RegionExtender
    Friend WithEvents btn_Close As Button
    Friend WithEvents btn_Save As Button
End Class
