<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Database_Setup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Database_Setup))
        Me.Btn_Close = New System.Windows.Forms.Button
        Me.Btn_TestConnection = New System.Windows.Forms.Button
        Me.lvw_databases = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_ComputerName = New System.Windows.Forms.TextBox
        Me.btn_Add = New System.Windows.Forms.Button
        Me.btn_FillComputer = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Btn_Close
        '
        Me.Btn_Close.BackColor = System.Drawing.Color.White
        Me.Btn_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Close.ForeColor = System.Drawing.Color.Black
        Me.Btn_Close.Image = CType(resources.GetObject("Btn_Close.Image"), System.Drawing.Image)
        Me.Btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Close.Location = New System.Drawing.Point(325, 103)
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.Size = New System.Drawing.Size(126, 32)
        Me.Btn_Close.TabIndex = 12
        Me.Btn_Close.Text = "&Close"
        Me.Btn_Close.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Close.UseVisualStyleBackColor = False
        '
        'Btn_TestConnection
        '
        Me.Btn_TestConnection.BackColor = System.Drawing.Color.White
        Me.Btn_TestConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_TestConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_TestConnection.ForeColor = System.Drawing.Color.Black
        Me.Btn_TestConnection.Image = CType(resources.GetObject("Btn_TestConnection.Image"), System.Drawing.Image)
        Me.Btn_TestConnection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_TestConnection.Location = New System.Drawing.Point(325, 53)
        Me.Btn_TestConnection.Name = "Btn_TestConnection"
        Me.Btn_TestConnection.Size = New System.Drawing.Size(126, 32)
        Me.Btn_TestConnection.TabIndex = 13
        Me.Btn_TestConnection.Text = "&Apply Settings"
        Me.Btn_TestConnection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_TestConnection.UseVisualStyleBackColor = False
        '
        'lvw_databases
        '
        Me.lvw_databases.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvw_databases.CheckBoxes = True
        Me.lvw_databases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvw_databases.Location = New System.Drawing.Point(24, 39)
        Me.lvw_databases.Name = "lvw_databases"
        Me.lvw_databases.Size = New System.Drawing.Size(271, 213)
        Me.lvw_databases.TabIndex = 20
        Me.lvw_databases.UseCompatibleStateImageBehavior = False
        Me.lvw_databases.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Users on Network"
        Me.ColumnHeader1.Width = 240
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(23, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Computer Name"
        '
        'txt_ComputerName
        '
        Me.txt_ComputerName.Location = New System.Drawing.Point(120, 11)
        Me.txt_ComputerName.Name = "txt_ComputerName"
        Me.txt_ComputerName.Size = New System.Drawing.Size(119, 20)
        Me.txt_ComputerName.TabIndex = 22
        '
        'btn_Add
        '
        Me.btn_Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Add.Location = New System.Drawing.Point(245, 11)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(49, 22)
        Me.btn_Add.TabIndex = 23
        Me.btn_Add.Text = "&Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'btn_FillComputer
        '
        Me.btn_FillComputer.BackColor = System.Drawing.Color.White
        Me.btn_FillComputer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_FillComputer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FillComputer.ForeColor = System.Drawing.Color.Black
        Me.btn_FillComputer.Image = CType(resources.GetObject("btn_FillComputer.Image"), System.Drawing.Image)
        Me.btn_FillComputer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_FillComputer.Location = New System.Drawing.Point(325, 10)
        Me.btn_FillComputer.Name = "btn_FillComputer"
        Me.btn_FillComputer.Size = New System.Drawing.Size(126, 32)
        Me.btn_FillComputer.TabIndex = 24
        Me.btn_FillComputer.Text = "&Get Computer"
        Me.btn_FillComputer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_FillComputer.UseVisualStyleBackColor = False
        '
        'frm_Database_Setup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(469, 263)
        Me.Controls.Add(Me.btn_FillComputer)
        Me.Controls.Add(Me.btn_Add)
        Me.Controls.Add(Me.txt_ComputerName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Btn_TestConnection)
        Me.Controls.Add(Me.lvw_databases)
        Me.Controls.Add(Me.Btn_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_Database_Setup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BSXBRL : Client Configuration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Btn_Close As System.Windows.Forms.Button
    Friend WithEvents Btn_TestConnection As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvw_databases As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_ComputerName As System.Windows.Forms.TextBox
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents btn_FillComputer As System.Windows.Forms.Button
End Class
