' Lets the user review the directors of the company whose CIN is stored in the local Access
' database, and save the ticked ones into Director_Master, optionally overwriting the company
' address as well. On load the form reads the CIN from Company_Master, locks the CIN box and
' starts a background worker whose completion runs the verify step. Verify loads the designation
' list into rs_param, has FillNewCIN rebuild AppSettings.SummaryTable and DetailTable from
' SessionState.FetchCompanyData, and copies the summary into gdv_DirList through
' FillGridFromTable. If that lookup yields no rows, verify asks for MCA credentials or shows a
' captcha dialog before fetching again. Saving walks the ticked grid rows and fills the shared
' DI_* fields for one director at a time before SaveDirector reads them, so each row's fields must
' be complete before that call.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports App

Public Class FrmDirectorList
    ''' <summary>
    ''' Wait form shown while btn_Save_Click runs the save steps; it is closed again before the
    ''' success message.
    ''' </summary>
    Dim fd_obj As frm_wait
    Dim rs As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    ''' <summary>
    ''' Designation list, held in the table "DesignationList". FillDesignation loads it once, and
    ''' FillNewCIN, FillComboDesignation and SaveXBRLFinancialInfoDIR all look names up in it by
    ''' exact Designation_Name match.
    ''' </summary>
    Dim rs_param As System.Data.DataSet
    ''' <summary>
    ''' The DI_* fields hold the director currently being saved. SetVariableToZero,
    ''' FetchDirectorDetails and SaveXBRLFinancialInfoDIR write them, and SaveDirector reads them to
    ''' build its INSERT, so they carry values from one grid row to the next unless they are reset.
    ''' </summary>
    Dim DI_FIRST_NAME As String = ""
    Dim DI_MIDDLE_NAME As String = ""
    Dim DI_LAST_NAME As String = ""
    Dim DI_ADDRESS1 As String = ""
    Dim DI_ADDRESS2 As String = ""
    Dim DI_STATE As String = ""
    Dim DI_STATE_OLD As String = ""
    Dim DI_CITY As String = ""
    Dim DI_FATHER_NAME As String = ""
    Dim DI_PAN As String = ""
    Dim DI_REGISTRATION As String = ""
    Dim DI_D_DOB As String = ""
    Dim DI_PINCODE As String = ""
    Dim DI_COUNTRY As String = ""
    Dim DI_DIN As String = ""
    ''' <summary>
    ''' File name of the company database, "Comp_" plus AppSettings.SessionTimeout plus ".mdb". Load
    ''' sets it before FetchCompanyCIN, which builds its path from it.
    ''' </summary>
    Dim str_DBName As String = ""
    Dim DI_EMAIL As String = ""
    Dim DI_DESIGNATION As String = ""
    ''' <summary>
    ''' Designation_ID of the row being saved. It is set to 0 whenever the name is not found in
    ''' DesignationList.
    ''' </summary>
    Dim int_Designation_Id As Integer
    ''' <summary>
    ''' Maps each grid row index to that row's designation text. FillGridFromTable fills it through
    ''' SendOption, and FillComboDesignation uses it to add values that are missing from
    ''' DesignationList.
    ''' </summary>
    Dim hstb_Designation As Collections.Hashtable = New Collections.Hashtable
    Dim str_CIN As String = ""
    ''' <summary>
    ''' Set to False at the start of verify. FillNewCIN sets it to True on a successful lookup and
    ''' to False on an invalid CDKey. It stays False on any other failure, which sends verify down
    ''' the credential and captcha path.
    ''' </summary>
    Dim validskip As Boolean = True

    ''' <summary>
    ''' Takes the row-to-designation map built by FillGridFromTable and rebuilds the item list of
    ''' the designation column from it. Any error is swallowed.
    ''' </summary>
    Public Sub SendOption(ByVal htt As Collections.Hashtable)
        Try
            hstb_Designation = htt
            ' Column 4 of gdv_DirList is the designation combo column. The cast fails, silently,
            ' if that column is of another type.
            FillComboDesignation(CType(gdv_DirList.Columns(4), DataGridViewComboBoxColumn))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the directors for the CIN in txt_CIN and shows them in the grid. It is also called
    ''' directly, with Nothing arguments, by the background worker's completion handler and by
    ''' btn_mcasave_Click.
    ''' </summary>
    Private Sub btn_Verify_Click(sender As Object, e As EventArgs) Handles btn_Verify.Click
        Try
            Dim cinnew As String = Trim(txt_CIN.Text)
            ' Length is checked after trimming. For example, a 20-character entry shows the
            ' message and returns before anything is fetched.
            If Len(cinnew) <> 21 Then
                Dim rt As DialogResult = MessageBox.Show("CIN/LLPIN must have length of 21 characters", "Invalid CIN/LLPIN")
                txt_CIN.Focus()
                Exit Sub
            End If

            ' Both flags are reset so that FillNewCIN can signal the outcome of this fetch:
            ' validskip for success, AllowEdit for an invalid CDKey.
            AppSettings.AllowEdit = False
            validskip = False
            Application.DoEvents()
            ' Must run before FillNewCIN, which filters directors against rs_param's
            ' DesignationList table.
            FillDesignation()
            Dim Suces As String = FillNewCIN()
            ' MCAFetch in CDKey Condition
            If validskip = False Then
                ' This path is reached only when the first lookup did not succeed and produced no
                ' summary rows.
                If AppSettings.SummaryTable.Rows.Count = 0 Then
                    ' The MCA user id and password are kept in AppSettings.ImageUrl and
                    ' AppSettings.IconName, which validateMCA sets. Without them the credential
                    ' group box is shown and verify stops here.
                    If AppSettings.ImageUrl = "" OrElse AppSettings.IconName = "" Then
                        Dim rt As DialogResult = MessageBox.Show("Fill the UserId And Password", "MCA-UserId and Password!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        GrpBoxMca.Visible = True
                        txt_McaUserid.Focus()
                        Exit Sub
                    End If
                    ' The Do…Loop While body runs at least once. The captcha dialog is shown again
                    ' for as long as AppSettings.AllowEdit is still True after it closes.
                    Do
                        SessionState.ShowError("2000")
                        Using captcha As New frm_Captcha_New
                            captcha.SendoptionNew(cinnew)
                            captcha.StartPosition = FormStartPosition.CenterScreen
                            captcha.ShowDialog()
                        End Using
                    Loop While AppSettings.AllowEdit
                    ' AllowEdit is cleared before the second fetch, so only that fetch's result
                    ' decides whether it is set again.
                    AppSettings.AllowEdit = False
                    Suces = FillNewCIN()
                End If
            End If
            ' The grid is replaced only when rows exist, so a failed fetch leaves the previous
            ' grid contents in place.
            If AppSettings.SummaryTable.Rows.Count > 0 Then
                FillGridFromTable(AppSettings.SummaryTable)
            End If
            ' Summary rows are dropped once they have been copied to the grid. FillNewCIN
            ' recreates the table on the next fetch anyway.
            AppSettings.SummaryTable.Clear()
            txt_CIN.Focus()
            validskip = True
        Catch ex As Exception
            SessionState.ShowError("Error in scrapping" & vbNewLine & ex.Message)
            ' validskip is restored on error too, so the flag does not stay False after a failed
            ' verify.
            validskip = True
        End Try
    End Sub
    ''' <summary>
    ''' Writes the user id and password typed in the credential box into the MCA_Cred table of the
    ''' Comp_*.mdb under Data\&lt;DefaultDateFormat&gt;, but only if that file exists. On success it
    ''' copies them into AppSettings.ImageUrl and AppSettings.IconName, which is what
    ''' btn_Verify_Click checks for.
    ''' </summary>
    Private Function validateMCA() As Boolean
        Dim strPath As String = Application.StartupPath & "\Data\" & AppSettings.DefaultDateFormat & "\"
        If rs.CheckIfExists(Application.StartupPath, strPath & "\Comp_" & AppSettings.SessionTimeout & ".mdb", AppSettings.LastMessage) Then
            Try
                str_DBName = "Comp_" & AppSettings.SessionTimeout & ".mdb"
                Dim strDB As String = strPath & "\" & str_DBName
                Dim MCA_ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDB

                Dim cmsel As New OleDbCommand
                ' The UPDATE has no WHERE clause, so every row of MCA_Cred receives the same
                ' values.
                cmsel.CommandText = "UPDATE MCA_Cred SET UserId = ?, PWD = ?"
                cmsel.CommandTimeout = 0
                cmsel.CommandType = CommandType.Text

                ' OleDb binds "?" placeholders by position, not by name, so UserId must be added
                ' before PWD.
                Dim param2 As OleDbParameter = cmsel.Parameters.AddWithValue("@UserId", Trim(txt_McaUserid.Text))
                Dim param0 As OleDbParameter = cmsel.Parameters.AddWithValue("@PWD", Trim(txt_mcapassword.Text))

                rs.InitialiseConn(AppSettings.ReportSubtitle, MCA_ConStr, Application.StartupPath, 1)
                ' Counts as success only when exactly one row was affected and LastMessage is
                ' blank. With zero rows, or two or more rows in MCA_Cred, the message box is shown
                ' and the credentials are not kept.
                If rs.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmsel.CommandText, AppSettings.LastMessage, SessionState.GetSQL(cmsel)) = 1 And Trim(AppSettings.LastMessage) = "" Then
                    AppSettings.ImageUrl = Trim(txt_McaUserid.Text)
                    AppSettings.IconName = Trim(txt_mcapassword.Text)
                Else
                    Dim rt As DialogResult = MessageBox.Show(AppSettings.LastMessage)
                End If
            Catch ex As Exception
                SessionState.ShowError("Login Credential initialization error" & vbNewLine & ex.Message)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Creates fresh SummaryTable and DetailTable objects on every fetch. FillGridFromTable reads
    ''' the summary by column index (0 SRNO, 1 DIN_DPIN_PAN, 2 name, 3 designation, 4 D_DOB), so
    ''' this column order must be kept.
    ''' </summary>
    Private Sub FillDataSet()
        AppSettings.SummaryTable = New DataTable("FieldsList")
        AppSettings.DetailTable = New DataTable("CompanyDetails")
        Dim drs As DataColumnCollection = AppSettings.SummaryTable.Columns
        Dim SRNO As DataColumn = drs.Add("SRNO", GetType(Integer))
        Dim DIN_DPIN_PAN As DataColumn = drs.Add("DIN_DPIN_PAN", GetType(String))
        Dim NAME_OF_DIRECTOR As DataColumn = drs.Add("Name of Director", GetType(String))
        Dim DESIGNATION As DataColumn = drs.Add("Designation", GetType(String))
        Dim D_DOB As DataColumn = drs.Add("D_DOB", GetType(String))
        ' DetailTable receives one company row per successful fetch. SaveCompanyAddress reads
        ' these exact column names.
        Dim dr2s As DataColumnCollection = AppSettings.DetailTable.Columns
        Dim DirectorDocs_CIN As DataColumn = dr2s.Add("DirectorDocs_CIN", GetType(String))
        Dim DirectorDocs_COMPANY_NAME As DataColumn = dr2s.Add("DirectorDocs_COMPANY_NAME", GetType(String))
        Dim Company_CITY As DataColumn = dr2s.Add("Company_CITY", GetType(String))
        Dim Company_District As DataColumn = dr2s.Add("Company_District", GetType(String))
        Dim Company_STATE As DataColumn = dr2s.Add("Company_STATE", GetType(String))
        Dim Company_Country As DataColumn = dr2s.Add("Company_Country", GetType(String))
        Dim Company_PINCODE As DataColumn = dr2s.Add("Company_PINCODE", GetType(String))
        Dim Company_Address As DataColumn = dr2s.Add("Address", GetType(String))
        Dim Company_Class As DataColumn = dr2s.Add("Company_Class", GetType(String))
        Dim PD_NAME_OF_DIRECTOR As DataColumn = dr2s.Add("PD_NAME_OF_DIRECTOR", GetType(String))
        Dim PD_DIN As DataColumn = dr2s.Add("PD_DIN", GetType(String))
    End Sub

    ''' <summary>
    ''' Rebuilds both tables and fills them from SessionState.FetchCompanyData for the trimmed CIN.
    ''' It reports the outcome only through validskip and AppSettings.AllowEdit, and any exception
    ''' is shown as a message and otherwise ignored.
    ''' </summary>
    Private Function FillNewCIN() As String
        Try
            FillDataSet()
            Dim ans As CompanyLookup.LookupResult = SessionState.FetchCompanyData(Trim(txt_CIN.Text), "CDKey=" & XBRL.CDKey)

            ' Serial number for kept directors. It rises only when a row is added, so if three
            ' directors arrive and the second is dropped, SRNO runs 1, 2.
            Dim DIN_No As Integer = 1

            ' Both strings must match exactly; any other combination falls through and leaves
            ' validskip False.
            If ans.Success = "true" AndAlso ans.ErrorMessage = "Success. no errors" Then
                validskip = True
                Dim director_Designation As String = ""
                Dim dri2 As DataRow
                For Each obj As CompanyLookup.DirectorRecord In ans.Data2.directorData
                    ' A blank designation is treated as "Director", but only for the
                    ' DesignationList check. The stored Designation at 178 keeps the raw value,
                    ' and FillGridFromTable applies the same default again.
                    If SessionState.Clean(UCase(CStr(obj.designation))) = "" Then
                        director_Designation = "Director"
                    Else
                        director_Designation = SessionState.Clean(Trim(CStr(obj.designation)))
                    End If

                    ' Directors whose designation has no exact Designation_Name match are left out
                    ' of the summary entirely.
                    If rs_param.Tables("DesignationList").Select("Designation_Name='" & director_Designation & "'").Length <> 0 Then
                        Dim dri As DataRow = AppSettings.SummaryTable.NewRow
                        dri.Item("SRNO") = DIN_No
                        ' The DIN is used when it is non-blank; otherwise the PAN goes in this
                        ' column.
                        dri.Item("DIN_DPIN_PAN") = IIf(Trim(CStr(obj.DIN)) <> "", Trim(CStr(obj.DIN)), Trim(CStr(obj.PAN)))
                        ' Null or blank name parts are skipped before the parts are joined with
                        ' single spaces. For example, "A", "" and "B" give "A B".
                        Dim Name As New List(Of String)
                        If Not IsNothing(obj.FirstName) Then
                            If Trim(CStr(obj.FirstName)) <> "" Then
                                Name.Add(Trim(CStr(obj.FirstName)))
                            End If
                        End If
                        If Not IsNothing(obj.MiddleName) Then
                            If Trim(CStr(obj.MiddleName)) <> "" Then
                                Name.Add(Trim(CStr(obj.MiddleName)))
                            End If
                        End If
                        If Not IsNothing(obj.LastName) Then
                            If Trim(CStr(obj.LastName)) <> "" Then
                                Name.Add(Trim(CStr(obj.LastName)))
                            End If
                        End If
                        dri.Item("Name of Director") = String.Join(" ", Name.ToArray)
                        dri.Item("Designation") = Trim(CStr(obj.designation))
                        dri.Item("D_DOB") = Trim(CStr(obj.DateOfBirth))

                        AppSettings.SummaryTable.Rows.Add(dri)
                        DIN_No += 1
                    End If
                Next
                AppSettings.SummaryTable.AcceptChanges()
                ' A single detail row holds the company data, with the street address passed
                ' through SessionState.CleanAddress.
                dri2 = AppSettings.DetailTable.NewRow
                dri2.Item("DirectorDocs_CIN") = Trim(CStr(ans.Data2.companyData.CIN))
                dri2.Item("DirectorDocs_COMPANY_NAME") = Trim(CStr(ans.Data2.companyData.company))
                dri2.Item("Company_CITY") = Trim(CStr(ans.Data2.companyData.city))
                dri2.Item("Company_District") = Trim(CStr(ans.Data2.companyData.District))
                dri2.Item("Company_STATE") = Trim(CStr(ans.Data2.companyData.state))
                dri2.Item("Company_Country") = Trim(CStr(ans.Data2.companyData.country))
                dri2.Item("Company_PINCODE") = Trim(CStr(ans.Data2.companyData.postalCode))
                dri2.Item("Company_Class") = Trim(CStr(ans.Data2.companyData.classOfCompany))
                dri2.Item("Address") = Trim(SessionState.CleanAddress(CStr(ans.Data2.companyData.streetAddress)))
                AppSettings.DetailTable.Rows.Add(dri2)
                AppSettings.DetailTable.AcceptChanges()
            ElseIf ans.Success = "unknown internal error." AndAlso ans.ErrorMessage = "Invalid CIN!" Then
            ElseIf ans.Success = "unknown internal error." AndAlso ans.ErrorMessage = "Invalid CDKey!" Then
                ' An invalid CDKey sets AllowEdit to True, which keeps verify's captcha loop
                ' running.
                validskip = False
                AppSettings.AllowEdit = True
            End If
        Catch ex As Exception
            SessionState.ShowError("Error while fetching company details" & vbNewLine & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes into the grid of FormRegistry.DirectorListForm rather than Me, then passes that form
    ''' a map from row index to designation through SendOption.
    ''' </summary>
    Private Sub FillGridFromTable(ByVal dt As DataTable)
        If dt IsNot Nothing Then
            If dt.Rows.Count > 0 Then
                FormRegistry.DirectorListForm.gdv_DirList.Rows.Clear()
                Dim strDesignation As String = ""
                Dim hstb As New Collections.Hashtable
                ' The grid is cleared first, so currentRow always equals i and each grid row lines
                ' up with its table row. Each row's Tag holds the SRNO value.
                Dim currentRow As Integer = 0
                For i As Integer = 0 To dt.Rows.Count - 1
                    FormRegistry.DirectorListForm.gdv_DirList.Rows.Add()
                    FormRegistry.DirectorListForm.gdv_DirList.Rows(currentRow).Tag = dt.Rows(currentRow)(0)
                    ' Every row starts ticked. SaveXBRLFinancialInfoDIR processes only rows whose
                    ' cell 0 is True.
                    FormRegistry.DirectorListForm.gdv_DirList.Rows(currentRow).Cells(0).Value = True
                    FormRegistry.DirectorListForm.gdv_DirList.Rows(currentRow).Cells(1).Value = SessionState.Clean(dt.Rows(i)(1))
                    FormRegistry.DirectorListForm.gdv_DirList.Rows(currentRow).Cells(2).Value = SessionState.Clean(dt.Rows(i)(2))
                    ' Cell 3 starts blank. It is read as Address1 only for PAN rows during saving.
                    FormRegistry.DirectorListForm.gdv_DirList.Rows(currentRow).Cells(3).Value = ""
                    If SessionState.Clean(dt.Rows(i)(3)) = "" Then
                        strDesignation = "Director"
                    Else
                        strDesignation = SessionState.Clean(dt.Rows(i)(3))
                    End If
                    FormRegistry.DirectorListForm.gdv_DirList.Rows(currentRow).Cells(4).Value = strDesignation
                    FormRegistry.DirectorListForm.gdv_DirList.Rows(currentRow).Cells(5).Value = SessionState.Clean(dt.Rows(i)(4))
                    ' Keys are the unique row indexes, so Hashtable.Add never meets a duplicate
                    ' key here.
                    hstb.Add(currentRow, SessionState.Clean(strDesignation))
                    strDesignation = ""
                    currentRow += 1
                Next
                FormRegistry.DirectorListForm.SendOption(hstb)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads Designation_Master, ordered by Designation_ID, into rs_param as "DesignationList". The
    ''' load happens only while rs_param is Nothing, so later calls, including the one in
    ''' AddDesignation, return at once.
    ''' </summary>
    Private Sub FillDesignation()
        Try
            If rs_param Is Nothing Then
                Dim strDBName As String = "Comp_" & AppSettings.SessionTimeout & ".mdb"
                Dim ok As Boolean = ConClass.CreateAccessConnection(AppSettings.ConnectionString, "DB_USER", "DB_PASSWORD", strDBName)
                Dim strDB As String = AppSettings.ReportFileName & strDBName
                Dim con As Object = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDB
                rs_param = New DataSet
                rs.InitialiseConn(AppSettings.ReportSubtitle, CStr(con), Application.StartupPath, 1)
                rs.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM Designation_Master ORDER BY Designation_ID", AppSettings.LastMessage, rs_param, "DesignationList")
            End If
        Catch ex As Exception
            SessionState.ShowError("Error while loading designations" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the combo items: "--Select--" first, then each DesignationList entry. Rows with
    ''' Is_Default "Y" are added only when AppSettings.RowCount is 1. validatedata rejects rows
    ''' still showing "--Select--".
    ''' </summary>
    Private Sub FillComboDesignation(ByRef cmb As DataGridViewComboBoxColumn)
        Try
            If rs_param IsNot Nothing Then
                cmb.Items.Clear()
                cmb.Items.Add("--Select--")
                If rs_param.Tables("DesignationList") IsNot Nothing Then
                    For Each dr As DataRow In rs_param.Tables("DesignationList").Rows
                        If Trim(SessionState.Clean(dr("Is_Default"))) = "Y" Then
                            If AppSettings.RowCount = 1 Then
                                cmb.Items.Add(dr("Designation"))
                            End If
                        Else
                            cmb.Items.Add(dr("Designation"))
                        End If
                    Next
                End If
            End If
            ' Val reads the leading number, so "2018" gives 2018, and text without a leading
            ' number gives 0; both pass this check. Grid designations that are not in
            ' DesignationList are then added as items, so those cells have a matching entry.
            If Val(AppSettings.DefaultDateFormat) < 2019 Then
                For Each value As Object In hstb_Designation.Values
                    If rs_param.Tables("DesignationList").Select("Designation_Name='" & CStr(value) & "'").Length <= 0 Then
                        cmb.Items.Add(CStr(value))
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Delegates entirely to StringTable.IsValidPan.
    ''' </summary>
    Private Function IsValidPAN(ByVal pan As String) As Boolean
        Return StringTable.IsValidPan(pan)
    End Function

    Private Sub FrmDirectorList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(False)
    End Sub

    ''' <summary>
    ''' str_DBName must be set before FetchCompanyCIN, because that method builds the database path
    ''' from it.
    ''' </summary>
    Private Sub FrmDirectorList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.WindowState = FormWindowState.Maximized
            str_DBName = "Comp_" & AppSettings.SessionTimeout & ".mdb"
            FetchCompanyCIN()
            txt_CIN.Text = str_CIN
            ' The CIN box stays read-only unless Ctrl+Enter unlocks it (see txt_CIN_KeyDown).
            txt_CIN.ReadOnly = True
            ' Verify stays disabled until the background worker completes; its completion handler
            ' runs verify and then enables the button.
            btn_Verify.Enabled = False
            BackgroundWorker1.RunWorkerAsync()
            ' With the control box hidden, the form is closed through its buttons.
            Me.ControlBox = False
        Catch ex As Exception
            SessionState.ShowError("Error while Loading FrmDirectorList" & vbNewLine & ex.Message)
        End Try
    End Sub
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Try
            Me.Close()
        Catch ex As Exception
            SessionState.ShowError("Error in Closing Director's List" + vbNewLine + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves only after validatedata passes. It then saves the directors, saves the company address
    ''' when chkaddress is ticked, replaces DetailTable with an empty table, and shows the success
    ''' message without checking any result.
    ''' </summary>
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        If validatedata() Then
            fd_obj = New frm_wait
            fd_obj.Show()
            ' DoEvents lets the wait form paint before the save work starts on the UI thread.
            Application.DoEvents()

            SaveXBRLFinancialInfoDIR()
            If chkaddress.Checked Then
                SaveCompanyAddress()
            End If

            fd_obj.Close()
            AppSettings.DetailTable = New DataTable
            AppSettings.ShowHeaders = True

            Dim rt As Microsoft.VisualBasic.MsgBoxResult = MsgBox("Saved Successfully", vbOKOnly + vbInformation, "Director's List Saved")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the per-director fields between grid rows. It does not touch the name fields or
    ''' DI_DESIGNATION. Country defaults to "India", and DOB is set to a single space, which the
    ''' Trim checks treat as empty and SaveDirector writes as 0.
    ''' </summary>
    Private Sub SetVariableToZero()
        DI_STATE = ""
        DI_STATE_OLD = ""
        DI_CITY = ""
        DI_ADDRESS1 = ""
        DI_ADDRESS2 = ""
        DI_COUNTRY = "India"
        DI_FATHER_NAME = ""
        DI_PAN = ""
        DI_REGISTRATION = ""
        DI_PINCODE = ""
        DI_EMAIL = ""
        DI_D_DOB = " "
        DI_DIN = ""
    End Sub

    ''' <summary>
    ''' Reads SessionState.GetDirectorData for the DIN and copies the first row whose DIN matches
    ''' into the DI_* fields, overwriting the names split from the grid. If no row matches, the
    ''' fields keep their current values. Errors are shown and then ignored.
    ''' </summary>
    Private Sub FetchDirectorDetails(ByVal din As String)
        Dim dt As Object
        Dim strErr As String
        Try
            strErr = ""
            dt = SessionState.GetDirectorData(strErr, din)
            If dt IsNot Nothing Then
                For Each row As DataRow In dt.Rows
                    If CStr(row("DIN")) = din Then
                        DI_FIRST_NAME = CStr(row("FirstName"))
                        DI_MIDDLE_NAME = CStr(row("MiddleName"))
                        DI_LAST_NAME = CStr(row("LastName"))
                        ' The comparison ignores case, so "Orissa" or "ORISSA" are stored as
                        ' "Odisha".
                        If row("State").ToLower() = LCase("ORISSA") Then
                            DI_STATE = "Odisha"
                        Else
                            DI_STATE = CStr(row("State").Trim())
                        End If
                        DI_STATE_OLD = ""
                        DI_CITY = CStr(row("City"))
                        DI_ADDRESS1 = SessionState.CleanAddress(CStr(row("Address")))
                        DI_ADDRESS2 = ""
                        ' "india" in any case becomes "India"; any other country is upper-cased,
                        ' so "nepal" becomes "NEPAL".
                        If row("Country").ToLower() = "india" Then
                            DI_COUNTRY = "India"
                        Else
                            DI_COUNTRY = UCase(CStr(row("Country")))
                        End If
                        DI_FATHER_NAME = ""
                        DI_PAN = CStr(row("PAN"))
                        DI_REGISTRATION = ""
                        DI_PINCODE = CStr(row("PinCode"))
                        DI_EMAIL = ""
                        DI_D_DOB = CStr(row("DOB"))
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            SessionState.ShowError("Error while fetching director details" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the CIN from the first row of Company_Master. An empty table makes Rows(0) throw, and
    ''' Load's handler reports the error.
    ''' </summary>
    Private Sub FetchCompanyCIN()
        Dim strDB As String = AppSettings.ReportFileName & str_DBName
        Dim con As Object = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDB
        Dim dt As New DataTable
        rs.InitialiseConn(AppSettings.ReportSubtitle, CStr(con), Application.StartupPath, 1)
        rs.GetDataTable(AppSettings.ReportSubtitle, "SELECT * FROM Company_Master", AppSettings.LastMessage, dt, "Company_Master")
        str_CIN = CStr(dt.Rows(0)("CIN"))
    End Sub

    ''' <summary>
    ''' Inserts one Director_Master row from the DI_* fields. A non-blank DIN that already exists
    ''' stops the insert with a message. Exceptions are swallowed, so a failed insert is silent.
    ''' </summary>
    Private Function SaveDirector() As Boolean
        Dim ok As Boolean = ConClass.CreateAccessConnection(AppSettings.ConnectionString, "DB_USER", "DB_PASSWORD", str_DBName)
        Dim strDB As String = AppSettings.ReportFileName & str_DBName
        Dim con As Object = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDB
        rs.InitialiseConn(AppSettings.ReportSubtitle, CStr(con), Application.StartupPath, 1)
        Try
            Dim ds As New DataSet
            ' The duplicate check runs only for a non-blank DIN; rows saved by PAN alone are not
            ' checked. It stops only when the count is exactly 1.
            If Trim(DI_DIN) <> "" Then
                rs.GetDataSet(AppSettings.ReportSubtitle, "SELECT COUNT(*) AS Cnt FROM Director_Master WHERE DIN='" & Trim(DI_DIN) & "'", AppSettings.LastMessage, ds, "Director")
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows(0)("Cnt") = 1 Then
                        Dim rt As MsgBoxResult = MsgBox("Director already exists.", vbOKOnly + vbInformation, "Director's List")
                        Exit Function
                    End If
                End If
            End If
            ' StateCode comes from AppSettings.ReportSnapshot.Tables(0): State_Name when DI_STATE
            ' is set, otherwise State_Name_Old, otherwise 0. A non-blank state with no matching
            ' State_Name makes (0) throw, and the outer Catch then skips the insert.
            Dim stateCode As Integer = 0
            If Len(DI_STATE) > 0 Then
                stateCode = CInt(AppSettings.ReportSnapshot.Tables(0).Select("State_Name='" & SessionState.Clean(DI_STATE) & "'")(0)("StateCode"))
            ElseIf AppSettings.ReportSnapshot.Tables(0).Select("State_Name_Old='" & SessionState.Clean(DI_STATE_OLD) & "'").Length > 0 Then
                stateCode = CInt(AppSettings.ReportSnapshot.Tables(0).Select("State_Name_Old='" & SessionState.Clean(DI_STATE_OLD) & "'")(0)("StateCode"))
            End If
            Dim cmd As New OleDbCommand
            ' There are 20 positional placeholders. The parameters below must be added in exactly
            ' this column order, which is why Email is added before Registration.
            cmd.CommandText = "INSERT INTO Director_Master (DIN, FirstName, MiddleName, LastName, Designation_ID, Address1, Address2, City, State, StateCode, Country, PinCode, FatherName, PAN, Email, Registration, DOB, Flag1, Flag2, Flag3) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DIN", DI_DIN)
            cmd.Parameters.AddWithValue("@FirstName", Trim(DI_FIRST_NAME))
            cmd.Parameters.AddWithValue("@MiddleName", Trim(DI_MIDDLE_NAME))
            cmd.Parameters.AddWithValue("@LastName", Trim(DI_LAST_NAME))
            cmd.Parameters.AddWithValue("@Designation", int_Designation_Id)
            cmd.Parameters.AddWithValue("@Address1", SessionState.Clean(Trim(DI_ADDRESS1)))
            If DI_ADDRESS2 Is Nothing Then
                DI_ADDRESS2 = ""
            End If
            cmd.Parameters.AddWithValue("@Address2", SessionState.Clean(Trim(DI_ADDRESS2)))
            cmd.Parameters.AddWithValue("@City", Trim(DI_CITY))
            cmd.Parameters.AddWithValue("@State", Trim(SessionState.Clean(DI_STATE)))
            cmd.Parameters.AddWithValue("@StateCode", stateCode)
            cmd.Parameters.AddWithValue("@Country", Trim(SessionState.Clean(DI_COUNTRY)))
            cmd.Parameters.AddWithValue("@PinCode", SessionState.Clean(Trim(DI_PINCODE)))
            If DI_FATHER_NAME Is Nothing Then
                DI_FATHER_NAME = ""
            End If
            cmd.Parameters.AddWithValue("@FatherName", Trim(DI_FATHER_NAME))
            If DI_PAN Is Nothing Then
                DI_PAN = ""
            End If
            cmd.Parameters.AddWithValue("@PAN", Trim(DI_PAN))
            If DI_REGISTRATION Is Nothing Then
                DI_REGISTRATION = ""
            End If
            If DI_EMAIL Is Nothing Then
                DI_EMAIL = ""
            End If
            cmd.Parameters.AddWithValue("@Email", Trim(DI_EMAIL))
            cmd.Parameters.AddWithValue("@Registration", Trim(DI_REGISTRATION))
            ' A blank or single-space DOB is stored as 0. A 10-character value is read as
            ' dd/MM/yyyy; "05/03/1970", for example, becomes 5 March 1970, is rewritten in the
            ' current culture's short date, and CDate parses it back. Other lengths go straight to
            ' CDate.
            If DI_D_DOB = "" Or DI_D_DOB = " " Then
                cmd.Parameters.AddWithValue("@DOB", 0)
            Else
                If Len(DI_D_DOB) = 10 Then
                    Dim dob As DateTime = DateTime.ParseExact(DI_D_DOB, "dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Me.DI_D_DOB = dob.ToShortDateString()
                End If
                cmd.Parameters.AddWithValue("@DOB", WebControlCS.UtilHelper.DateTimeToNumber(CDate(DI_D_DOB)))
            End If
            cmd.Parameters.AddWithValue("@Flag1", 0)
            cmd.Parameters.AddWithValue("@Flag2", 0)
            cmd.Parameters.AddWithValue("@Flag3", 0)
            rs.InitialiseConn(AppSettings.ReportSubtitle, CStr(con), Application.StartupPath, 1)
            Dim result As Integer = CInt(rs.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, SessionState.GetSQL(cmd)))
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the company's name, address, class flag and state code from
    ''' AppSettings.DetailTable. The UPDATE has no WHERE clause, so every Company_Master row is
    ''' changed. Errors are swallowed.
    ''' </summary>
    Private Sub SaveCompanyAddress()
        Dim stateCode As String
        Dim cmd As OleDbCommand
        Dim strDB As String
        Dim con As Object
        Try
            stateCode = "0"
            cmd = New OleDbCommand
            cmd.CommandText = "UPDATE Company_Master SET Company_Name = ?, Address1 = ?, City = ?, District = ?, State = ?, Country = ?, PostalCode = ?, IsPrivate = ?, StateCode = ?, Flag4 = ?"
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            If AppSettings.DetailTable IsNot Nothing Then
                For Each row As DataRow In AppSettings.DetailTable.Rows
                    ' Normalises the state inside the DetailTable row itself before it is read for
                    ' the parameter and the state-code lookup.
                    If row("Company_STATE").ToLower() = LCase("ORISSA") Then
                        row("Company_STATE") = "Odisha"
                    End If
                    cmd.Parameters.AddWithValue("@CompanyName", CStr(row("DirectorDocs_COMPANY_NAME")))
                    cmd.Parameters.AddWithValue("@Address1", CStr(row("Address")))
                    cmd.Parameters.AddWithValue("@City", CStr(row("Company_CITY")))
                    cmd.Parameters.AddWithValue("@District", CStr(row("Company_District")))
                    cmd.Parameters.AddWithValue("@State", CStr(row("Company_STATE")))
                    cmd.Parameters.AddWithValue("@Country", CStr(row("Company_Country")))
                    cmd.Parameters.AddWithValue("@PostalCode", CStr(row("Company_PINCODE")))
                    ' Compared in upper case, so "Private" or "private" both give IsPrivate 1; any
                    ' other class gives 0.
                    If UCase(CStr(row("Company_Class"))) = "PRIVATE" Then
                        cmd.Parameters.AddWithValue("@IsPrivate", 1)
                    Else
                        cmd.Parameters.AddWithValue("@IsPrivate", 0)
                    End If
                    If AppSettings.ReportSnapshot IsNot Nothing Then
                        If AppSettings.ReportSnapshot.Tables(0).Rows.Count > 0 Then
                            ' Scans the StateList table case-insensitively. When several rows
                            ' match, the last one wins; with no match, StateCode stays "0".
                            For x As Integer = 0 To AppSettings.ReportSnapshot.Tables(0).Rows.Count - 1
                                If UCase(CStr(AppSettings.ReportSnapshot.Tables("StateList").Rows(x)("State"))) = UCase(CStr(row("Company_STATE"))) Then
                                    stateCode = CStr(AppSettings.ReportSnapshot.Tables("StateList").Rows(x)("State_Code"))
                                End If
                            Next
                        End If
                    End If
                    cmd.Parameters.AddWithValue("@StateCode", stateCode)
                    cmd.Parameters.AddWithValue("@Flag4", 0)
                Next
            End If
            ' The connection is prepared only after all parameters are bound; the statement then
            ' runs once.
            Dim ok As Boolean = ConClass.CreateAccessConnection(AppSettings.ConnectionString, "DB_USER", "DB_PASSWORD", str_DBName)
            strDB = AppSettings.ReportFileName & str_DBName
            con = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDB
            rs.InitialiseConn(AppSettings.ReportSubtitle, CStr(con), Application.StartupPath, 1)
            Dim result As Integer = CInt(rs.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, SessionState.GetSQL(cmd)))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds DI_DESIGNATION to Designation_Master with the next ID, MAX plus 1, so a maximum of 12
    ''' gives 13. An empty table makes MaxID DBNull, CDbl throws, and the Catch skips the insert.
    ''' </summary>
    Private Sub AddDesignation()
        Try
            Dim maxId As Double
            Dim strCon As String = ""
            Dim dt As DataTable
            Dim cmd As New OleDbCommand
            Dim cmd2 As New OleDbCommand
            Dim cmd3 As New OleDbCommand
            strCon = AppSettings.ReportFileName & str_DBName
            dt = New DataTable
            rs.InitialiseConn(AppSettings.ReportSubtitle, strCon, Application.StartupPath, 1)
            rs.GetDataTable(AppSettings.ReportSubtitle, "SELECT MAX(Designation_ID) AS MaxID FROM Designation_Master", AppSettings.LastMessage, dt, "dt")
            maxId = CDbl(dt.Rows(0)("MaxID"))
            maxId += 1
            If dt.Rows.Count > 0 Then
                cmd.CommandText = "INSERT INTO Designation_Master (Designation_ID, Designation_Name) VALUES (?, ?)"
                cmd.CommandTimeout = 0
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@Designation_ID", maxId)
                cmd.Parameters.AddWithValue("@Designation", Trim(DI_DESIGNATION))
                rs.InitialiseConn(AppSettings.ReportSubtitle, strCon, Application.StartupPath, 1)
                If CInt(rs.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, SessionState.GetSQL(cmd))) <= 0 Then
                    Dim rt As DialogResult = MessageBox.Show(AppSettings.LastMessage)
                End If
            End If
            FillDesignation()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Splits a full name on single spaces, drops the empty pieces left by repeated spaces, and
    ''' assigns parts by count. For example, "A B" gives first A and last B, while "A B C D E" gives
    ''' first A, middle B and last "C D E". An empty name leaves all four blank.
    ''' </summary>
    Private Sub DivideName(ByVal name As String, ByRef firstName As String, ByRef middleName As String, ByRef lastName As String, ByRef extraName As String)
        firstName = ""
        middleName = ""
        lastName = ""
        extraName = ""

        Dim a As String = name
        Dim ch(0) As Char
        ch(0) = " "c
        Dim result() As String = a.Split(ch)
        ' Starts as a zero-length array and grows by one element for each non-empty piece.
        Dim strresult(-1) As String
        Dim cnt As Int16 = 0
        'Removing nothing elements in array
        For Each s As String In result
            If s <> "" Then
                cnt = cnt + 1
                Array.Resize(strresult, cnt)
                strresult(cnt - 1) = s
            End If
        Next
        Select Case strresult.Length
            Case 1
                firstName = strresult(0)
            Case 2
                firstName = strresult(0)
                lastName = strresult(1)
            Case 3
                firstName = strresult(0)
                middleName = strresult(1)
                lastName = strresult(2)
            ' With exactly four parts, lastName takes only the third part. The callers ignore
            ' extraName, so the fourth part is not saved.
            Case 4
                firstName = strresult(0)
                middleName = strresult(1)
                lastName = strresult(2)
                extraName = result(3)
            Case Is > 4
                firstName = strresult(0)
                middleName = strresult(1)
                For x As Int16 = 2 To strresult.Length - 1
                    lastName = lastName & strresult(x) & " "
                Next
                lastName = Trim(lastName)
        End Select
    End Sub

    ''' <summary>
    ''' Saves each ticked grid row through SaveDirector. A row takes one of four paths, depending on
    ''' whether its designation is in DesignationList and whether cell 1 is numeric. An invalid PAN
    ''' shows a message and stops the whole loop, leaving earlier rows saved.
    ''' </summary>
    Private Sub SaveXBRLFinancialInfoDIR()
        Dim strFirst, strMiddle, strLast, strExtra As String
        Try
            strFirst = ""
            strMiddle = ""
            strLast = ""
            strExtra = ""
            For Each row As DataGridViewRow In gdv_DirList.Rows
                If row.Cells(0).Value = True Then
                    If rs_param.Tables("DesignationList").Select("Designation_Name='" & CStr(row.Cells(4).Value) & "'").Length > 0 Then
                        ' "NA", or any non-numeric text, goes to the PAN branch. Numeric text is a
                        ' DIN only when it is 8 characters long; "123" is saved with a blank DIN.
                        If UCase(CStr(row.Cells(1).Value)) <> "NA" And IsNumeric(Trim(CStr(row.Cells(1).Value))) = True Then
                            SetVariableToZero()
                            If Len(Trim(CStr(row.Cells(1).Value))) = 8 Then
                                DI_DIN = Trim(CStr(row.Cells(1).Value))
                            Else
                                DI_DIN = ""
                            End If
                            DI_DESIGNATION = CStr(row.Cells(4).Value)
                            Try
                                int_Designation_Id = CInt(rs_param.Tables("DesignationList").Select("Designation_Name='" & CStr(row.Cells(4).Value) & "'")(0)("Designation_ID"))
                            Catch ex As Exception
                                int_Designation_Id = 0
                            End Try
                            ' Names are first split from the grid cell; FetchDirectorDetails may
                            ' then replace them with the lookup values.
                            DivideName(CStr(row.Cells(2).Value), strFirst, strMiddle, strLast, strExtra)
                            DI_FIRST_NAME = strFirst
                            DI_MIDDLE_NAME = strMiddle
                            DI_LAST_NAME = strLast
                            If DI_DIN <> "" Then
                                FetchDirectorDetails(DI_DIN)
                            End If
                            ' The grid's DOB in cell 5 is used only when the lookup left DI_D_DOB
                            ' blank.
                            If Trim(DI_D_DOB) = "" Then
                                DI_D_DOB = CStr(row.Cells(5).Value)
                            End If
                            Dim saved As Boolean = SaveDirector()
                        Else
                            SetVariableToZero()
                            Dim strName As String = Trim(CStr(row.Cells(2).Value))
                            DI_DIN = ""
                            DI_PAN = Trim(CStr(row.Cells(1).Value))
                            If Not IsValidPAN(DI_PAN) Then
                                Dim rt As DialogResult = MessageBox.Show("Invalid PAN")
                                Exit Sub
                            End If
                            DivideName(strName, strFirst, strMiddle, strLast, strExtra)
                            DI_FIRST_NAME = strFirst
                            DI_MIDDLE_NAME = strMiddle
                            DI_LAST_NAME = strLast
                            DI_DESIGNATION = CStr(row.Cells(4).Value)
                            Try
                                int_Designation_Id = CInt(rs_param.Tables("DesignationList").Select("Designation_Name='" & CStr(row.Cells(4).Value) & "'")(0)("Designation_ID"))
                            Catch ex As Exception
                                int_Designation_Id = 0
                            End Try
                            ' The grid's address cell is used only on the PAN paths.
                            DI_ADDRESS1 = Trim(CStr(row.Cells(3).Value))
                            If DI_DIN <> "" Then
                                FetchDirectorDetails(DI_DIN)
                            End If
                            If Trim(DI_D_DOB) = "" Then
                                DI_D_DOB = CStr(row.Cells(5).Value)
                            End If
                            Dim saved As Boolean = SaveDirector()
                        End If
                    Else
                        SetVariableToZero()
                        DI_DESIGNATION = CStr(row.Cells(4).Value)
                        ' For the same year check used in FillComboDesignation, an unknown
                        ' designation is first inserted into Designation_Master.
                        If Val(AppSettings.DefaultDateFormat) < 2019 Then
                            AddDesignation()
                        End If
                        If UCase(CStr(row.Cells(1).Value)) <> "NA" And IsNumeric(Trim(CStr(row.Cells(1).Value))) = True Then
                            If Len(Trim(CStr(row.Cells(1).Value))) = 8 Then
                                DI_DIN = Trim(CStr(row.Cells(1).Value))
                            Else
                                DI_DIN = ""
                            End If
                            DI_DESIGNATION = CStr(row.Cells(4).Value)
                            Try
                                ' rs_param is not reloaded after AddDesignation, so a newly added
                                ' name is not found here and the ID falls back to 0.
                                int_Designation_Id = CInt(rs_param.Tables("DesignationList").Select("Designation_Name='" & CStr(row.Cells(4).Value) & "'")(0)("Designation_ID"))
                            Catch ex As Exception
                                int_Designation_Id = 0
                            End Try
                            If DI_DIN <> "" Then
                                FetchDirectorDetails(DI_DIN)
                            End If
                            If Trim(DI_D_DOB) = "" Then
                                DI_D_DOB = CStr(row.Cells(5).Value)
                            End If
                            Dim saved As Boolean = SaveDirector()
                        Else
                            SetVariableToZero()
                            Dim strName As String = Trim(CStr(row.Cells(2).Value))
                            DivideName(strName, strFirst, strMiddle, strLast, strExtra)
                            DI_FIRST_NAME = strFirst
                            DI_MIDDLE_NAME = strMiddle
                            DI_LAST_NAME = strLast
                            DI_DIN = ""
                            DI_PAN = Trim(CStr(row.Cells(1).Value))
                            If Not IsValidPAN(DI_PAN) Then
                                Dim rt As DialogResult = MessageBox.Show("Invalid PAN")
                                Exit Sub
                            End If
                            DI_DESIGNATION = CStr(row.Cells(4).Value)
                            If Trim(DI_D_DOB) = "" Then
                                DI_D_DOB = CStr(row.Cells(5).Value)
                            End If
                            Try
                                int_Designation_Id = CInt(rs_param.Tables("DesignationList").Select("Designation_Name='" & CStr(row.Cells(4).Value) & "'")(0)("Designation_ID"))
                            Catch ex As Exception
                                int_Designation_Id = 0
                            End Try
                            DI_ADDRESS1 = Trim(CStr(row.Cells(3).Value))
                            Dim saved As Boolean = SaveDirector()
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Function validatedata() As Boolean
        validatedata = False
        For i As Integer = 0 To gdv_DirList.Rows.Count - 1
            ' Stops at the first row whose designation is still the "--Select--" item, selects it
            ' and returns False, so nothing is saved.
            If gdv_DirList.Rows(i).Cells(4).Value.ToString() = "--Select--" Then
                gdv_DirList.Rows(i).Selected = True
                Exit Function
            End If
        Next
        validatedata = True
        Return validatedata
    End Function

    ''' <summary>
    ''' Suppresses the exception the grid raises for bad cell values, such as a combo value that is
    ''' not in the item list.
    ''' </summary>
    Private Sub gdv_DirList_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles gdv_DirList.DataError
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' The Await pauses for one second without blocking the UI thread. The handler then runs verify
    ''' and enables its button.
    ''' </summary>
    Private Async Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Await Task.Delay(1000)
        Application.DoEvents()
        btn_Verify_Click(Nothing, Nothing)
        btn_Verify.Enabled = True
    End Sub

    ''' <summary>
    ''' Does nothing unless both boxes are non-empty. It then stores the credentials, hides the box,
    ''' and reruns verify only if both stored values are now set.
    ''' </summary>
    Private Sub btn_mcasave_Click(sender As Object, e As EventArgs) Handles btn_mcasave.Click
        Try
            If String.IsNullOrEmpty(txt_McaUserid.Text) OrElse String.IsNullOrEmpty(txt_mcapassword.Text) Then
                Exit Sub
            End If
            Dim ok As Boolean = validateMCA()
            GrpBoxMca.Visible = False
            If Not String.IsNullOrEmpty(AppSettings.ImageUrl) AndAlso Not String.IsNullOrEmpty(AppSettings.IconName) Then
                btn_Verify_Click(Nothing, Nothing)
                btn_Verify.Enabled = True
            End If
        Catch ex As Exception
            SessionState.ShowError("Error while saving MCA credentials" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Enter makes the CIN box editable. The handler is attached to the form's KeyDown event,
    ''' not to the text box's.
    ''' </summary>
    Private Sub txt_CIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            If e.Control Then
                txt_CIN.ReadOnly = False
            End If
        End If
    End Sub
End Class
