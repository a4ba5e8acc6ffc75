''' <summary>
''' Edits auto-fill settings kept in TblStandardTrad: a level chosen in WebCombo1, plus label
''' column, row, column, second column and a PyLevel number. On load the combo gets seven entries
''' when ReportKind is "1" and six otherwise, and the fields are filled either from TagNotesForm
''' (when an open form is named FrmStandard) or from the table's first row. Button1 writes the
''' values to every table row through two UPDATE statements without a WHERE clause. It then copies
''' them into shared globals and into whichever of TagNotesForm, ExcelForm and CustomTaggingForm
''' exist, and sets ShowSaveDialog to 1. Every other way of closing leaves ShowSaveDialog at 0.
''' </summary>
Public Class Frm_AutoFilDetaill
    Inherits System.Windows.Forms.Form
    Dim RemoteSerObj1 As New RemoteClass.RemoteServer
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' An index of -1 means no level is picked, so nothing is written.
        If WebCombo1.SelectedIndex = -1 Then
            Dim myResult As DialogResult = MessageBox.Show("1 Unit Length is not Valid in Filing Indicator Context")
            Exit Sub
        End If
        RemoteSerObj1.InitialiseConn(Connection, BuildFilter(ConnectionString, CompanyId), SvrLctn, gTimeOut)
        Try
            ' Val reads only a leading number, so "12abc" becomes 12 and an empty or non-numeric
            ' box becomes 0. A message appears only when no rows changed and ConnectionStatus is
            ' non-blank, and the save goes on either way.
            If Not (CInt(RemoteSerObj1.ExecuteNonQueryNew(Connection, "update TblStandardTrad Set LabelCol = " & CStr(Val(Trim(txt_LblCol.Text))) & ",AfRw = " & CStr(Val(Trim(txt_Row.Text))) & ",AfCl = " & CStr(Val(Trim(txt_Col.Text))) & ",AfC2 = " & Val(txt_AftrCol2.Text).ToString(), ConnectionStatus)) > 0 Or Trim(ConnectionStatus) = "") Then
                Dim myResult1 As DialogResult = MessageBox.Show(ConnectionStatus)
            End If
            ' Every row gets the PyLevel value and the chosen level (index + 1) as AutoFillId.
            If Not (CInt(RemoteSerObj1.ExecuteNonQueryNew(Connection, "update TblStandardTrad Set PyLevel = " & CStr(Val(Trim(txt_PyTag.Text))) & ",AutoFillId = " & CStr(WebCombo1.SelectedIndex + 1), ConnectionStatus)) > 0 Or Trim(ConnectionStatus) = "") Then
                Dim myResult2 As DialogResult = MessageBox.Show(ConnectionStatus)
            End If
            ' These globals are set even if an update above reported a failure. IndentLevel and
            ' ItemCount both get the one-based level.
            RefreshInterval = CInt(Val(Trim(txt_PyTag.Text)))
            IndentLevel = WebCombo1.SelectedIndex + 1
            ItemCount = WebCombo1.SelectedIndex + 1

            ' Each form that exists gets the values, with LvlOfRounding set to the one-based
            ' level. Only ExcelForm receives AfC2.
            If Not TagNotesForm Is Nothing Then
                TagNotesForm.LabelCol = CInt(Val(txt_LblCol.Text))
                TagNotesForm.AfRw = CInt(Val(txt_Row.Text))
                TagNotesForm.AfCl = CInt(Val(txt_Col.Text))
                TagNotesForm.LvlOfRounding = WebCombo1.SelectedIndex + 1
                TagNotesForm.AutoFill = True
            End If
            If Not ExcelForm Is Nothing Then
                ExcelForm.LabelCol = CInt(Val(txt_LblCol.Text))
                ExcelForm.AfRw = CInt(Val(txt_Row.Text))
                ExcelForm.AfCl = CInt(Val(txt_Col.Text))
                ExcelForm.AfC2 = CInt(Val(txt_AftrCol2.Text))
                ExcelForm.LvlOfRounding = WebCombo1.SelectedIndex + 1
                ExcelForm.AutoFill = True
            End If
            If Not CustomTaggingForm Is Nothing Then
                CustomTaggingForm.LabelCol = CInt(Val(txt_LblCol.Text))
                CustomTaggingForm.AfRw = CInt(Val(txt_Row.Text))
                CustomTaggingForm.AfCl = CInt(Val(txt_Col.Text))
                CustomTaggingForm.LvlOfRounding = WebCombo1.SelectedIndex + 1
                CustomTaggingForm.AutoFill = True
            End If
            ExitForm(Me)
            ' This runs after ExitForm, so if ExitForm raises FormClosing, the 0 set by that
            ' handler is replaced by 1.
            ShowSaveDialog = 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub Frm_AutoFilDetaill_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape leaves without writing anything to the database.
        If CInt(e.KeyCode) = Windows.Forms.Keys.Escape Then
            ExitForm(Me)
        End If
    End Sub
    Private Sub Frm_AutoFilDetaill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The entry at index i maps to AutoFillId i + 1, so "7.-" is only selectable, and only
        ' stored as 7, when ReportKind is "1".
        If ReportKind = "1" Then

            Dim CurrLvl As Integer = WebCombo1.Items.Add("1.-")
            Dim ComValue As Integer = WebCombo1.Items.Add("2.-")
            Dim StaticDesc As Integer = WebCombo1.Items.Add("3.-")
            Dim NatureOfContrct As Integer = WebCombo1.Items.Add("4.-")
            Dim Formula As Integer = WebCombo1.Items.Add("5.-")
            Dim FilName As Integer = WebCombo1.Items.Add("6.-")
            Dim Branch As Integer = WebCombo1.Items.Add("7.-")
        Else

            Dim CurrLvl As Integer = WebCombo1.Items.Add("1.-")
            Dim ComValue As Integer = WebCombo1.Items.Add("2.-")
            Dim StaticDesc As Integer = WebCombo1.Items.Add("3.-")
            Dim NatureOfContrct As Integer = WebCombo1.Items.Add("4.-")
            Dim Formula As Integer = WebCombo1.Items.Add("5.-")
            Dim FilName As Integer = WebCombo1.Items.Add("6.-")
        End If

        Dim AllOk As Boolean = False

        ' CBool(1) is True, so the second-column label and box appear only when ColumnCount is
        ' zero.
        If ColumnCount = 0 Then
            Label8.Visible = CBool(1)
            txt_AftrCol2.Visible = CBool(1)

        End If
        Try
            ' Finding a form named FrmStandard switches the source of the values to TagNotesForm.
            ' That form must then be set, or the exception is shown by the Catch below.
            For Each Fm As Form In Application.OpenForms
                If Fm.Name = "FrmStandard" Then
                    AllOk = 1
                    Exit For
                End If
            Next

            ' On this path txt_PyTag and txt_AftrCol2 are filled from the first stored row.
            If AllOk Then
                ' A LvlOfRounding of 3 selects index 2 ("3.-"). A value of 0 gives -1, which
                ' leaves no level chosen.
                WebCombo1.SelectedIndex = TagNotesForm.LvlOfRounding - 1
                txt_Col.Text = TagNotesForm.AfCl.ToString()
                txt_Row.Text = TagNotesForm.AfRw.ToString()
                txt_LblCol.Text = TagNotesForm.LabelCol.ToString()
                Dim DtStd As DataSet = New DataSet()
                RemoteSerObj1.InitialiseConn(Connection, BuildFilter(ConnectionString, CompanyId), SvrLctn, gTimeOut)
                RemoteSerObj1.GetDataSet(Connection, "select * from TblStandardTrad", ConnectionStatus, DtStd, "TblStandardTrad")
                ' An empty table makes Rows(0) throw, and the Catch shows the message with the
                ' remaining fields unfilled.
                Dim drStd As DataRow = DtStd.Tables("TblStandardTrad").Rows(0)
                txt_PyTag.Text = CStr(Val(Clean(CStr(drStd("PyLevel")))))
                txt_AftrCol2.Text = CStr(Val(Clean(drStd("AfC2"))))
            Else

                Dim DtSt As DataSet = New DataSet()

                RemoteSerObj1.InitialiseConn(Connection, BuildFilter(ConnectionString, CompanyId), SvrLctn, gTimeOut)

                RemoteSerObj1.GetDataSet(Connection, "select * from TblStandardTrad", ConnectionStatus, DtSt, "TblStandardTrad")
                RemoteSerObj1.GetDataSet(Connection, "select * from TblStandardTrad", ConnectionStatus, DtSt, "TblStandardTrad")

                Dim drColObj As DataRow = DtSt.Tables("TblStandardTrad").Rows(0)

                ' A stored AutoFillId of 4 selects index 3 ("4.-"). An id larger than the entry
                ' count makes the assignment throw.
                WebCombo1.SelectedIndex = CInt(Val(Clean(CStr(DtSt.Tables("TblStandardTrad").Rows(0)("AutoFillId")))) - 1)
                ' Loading also sets the shared RefreshInterval from the stored PyLevel, before any
                ' save.
                RefreshInterval = CInt(Val(Clean(CStr(DtSt.Tables("TblStandardTrad").Rows(0)("PyLevel")))))

                txt_PyTag.Text = CStr(RefreshInterval)
                txt_Col.Text = CStr(Val(drColObj("AfCl")))
                txt_Row.Text = CStr(Val(drColObj("AfRw")))
                txt_LblCol.Text = CStr(Val(drColObj("LabelCol")))
                txt_AftrCol2.Text = CStr(Val(Clean(drColObj("AfC2"))))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub Frm_AutoFilDetaill_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Every close resets the flag to 0, so only Button1's later assignment leaves it at 1.
        ShowSaveDialog = 0
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ExitForm(Me)
        ShowSaveDialog = 0
    End Sub
End Class
