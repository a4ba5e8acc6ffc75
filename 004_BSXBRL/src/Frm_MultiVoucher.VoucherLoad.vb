' Loads a saved voucher and its detail rows into a private DataSet through the remote server, then
' lays the detail rows onto numbered label controls with two running totals. SendOption is the
' entry point: it stores the voucher id and show flag, runs getDataNew, then sets the mode
' caption, layout and Save-button state. openfile selects the mode, and SaveFile and LoadFile use
' it to pick a per-mode file under the report path where _currency is kept as the first line.
' fillupdtedData routes a passed name into one of two fields depending on its id.
Imports System.IO
Imports System.Data.OleDb
Imports RemoteClass
Imports System.Web
Imports Microsoft.VisualBasic.CompilerServices
Imports App

Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Amnt10 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt09 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt08 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt07 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt06 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt05 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt04 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt03 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt02 As System.Windows.Forms.Label
    Friend WithEvents lbl_Amnt01 As System.Windows.Forms.Label
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    Friend WithEvents txt_TranNo As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_Show As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents WebCombo1 As WebControl.WebCombo

    ''' <summary>
    ''' Created fresh by each getDataNew call and filled with up to three tables ("tbl_Voucher",
    ''' "Tbl_RepVoucher", "Tbl_VoucherDetail"); LoadVoucherRows reads from it afterwards.
    ''' </summary>
    Private _auxDataSet As DataSet
    ''' <summary>
    ''' Despite its name, this holds the voucher id passed to SendOption and is spliced into the
    ''' voucher and detail queries.
    ''' </summary>
    Private _debitTotalAmount As Decimal
    ''' <summary>
    ''' Holds SendOption's show_flag; zero versus nonzero picks between two enabled states for
    ''' btn_Save.
    ''' </summary>
    Private _balance2 As Decimal

    ''' <summary>
    ''' The connection is re-initialised before each of the three queries, each time with a
    ''' different lookup argument. Any exception stops the remaining queries silently, so later
    ''' readers can find tables missing from _auxDataSet.
    ''' </summary>
    Public Sub getDataNew()
        Try
            _auxDataSet = New DataSet
            Me._remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, GetReportPath(), EnumLookup.GetInt(527140))
            ' The id is concatenated straight into the SQL, so voucherid 12 produces "where
            ' Voucher_Id = 12 ".
            Me._remoteServer.GetDataSet(AppSettings.Connection, "Select * from Tbl_Voucher " & " where Voucher_Id = " & _debitTotalAmount & " ", _deleteReason, _auxDataSet, "tbl_Voucher")

            ' Only a positive id reads the linked value from the voucher row; with SendOption's
            ' default of 0, _optionValue keeps whatever it held before, for example a value set
            ' through SendOption1.
            If _debitTotalAmount > 0 Then
                _optionValue = CDbl(_auxDataSet.Tables("tbl_Voucher").Rows(EnumLookup.GetInt(527148))(ManifestDataHolder.GetString2(45848)))
            End If

            Me._remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, GetReportPath(), EnumLookup.GetInt(527152))

            ' Depends on _optionValue having been set, either by the branch above or beforehand.
            Me._remoteServer.GetDataSet(AppSettings.Connection, "Select * from Tbl_RepVoucher where RepVoucher_ID =" & _optionValue, _deleteReason, _auxDataSet, "Tbl_RepVoucher")

            Me._remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, GetReportPath(), EnumLookup.GetInt(527156))
            Me._remoteServer.GetDataSet(AppSettings.Connection, "Select * from Tbl_VoucherDetail " & " where Voucher_Id = " & _debitTotalAmount & " ", _deleteReason, _auxDataSet, "Tbl_VoucherDetail")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks the detail rows in order, using Cnt, formatted as a suffix, to address the numbered
    ''' controls in grp_Voucher. A string test on each row decides which of two label families shows
    ''' its amount and which running total it joins. A missing table or column throws, and the catch
    ''' reports it in a message box.
    ''' </summary>
    Private Sub LoadVoucherRows()
        Try
            ' The two running totals start from looked-up constants rather than literals.
            Dim CntOne As Double = EnumLookup.GetConstant(527168)
            Dim CntTwo As Double = EnumLookup.GetConstant(527160)
            Dim SNo As Integer
            Dim Cnt As Integer


            SNo = EnumLookup.GetInt(527176)
            Cnt = EnumLookup.GetInt(527180)


            If _auxDataSet.Tables("tbl_Voucher").Rows.Count > EnumLookup.GetInt(527184) Then
                Dim i As Integer
                txt_Description.Text = (_auxDataSet.Tables("tbl_Voucher").Rows(EnumLookup.GetInt(527188))("Voucher_Descrip"))


                If _auxDataSet.Tables("Tbl_VoucherDetail").Rows.Count > EnumLookup.GetInt(527192) Then
                    Dim MCount As Integer
                    ' VB For loops include their end value, so this bound decides whether the last
                    ' detail row is displayed.
                    MCount = _auxDataSet.Tables("Tbl_VoucherDetail").Rows.Count - EnumLookup.GetInt(527196)
                    For i = EnumLookup.GetInt(527200) To MCount Step EnumLookup.GetInt(527256)
                        ' A control name with no match in grp_Voucher returns Nothing here and
                        ' throws, so more detail rows than the form has numbered labels ends the
                        ' fill with a message box, leaving earlier rows on screen.
                        grp_Voucher.Controls("lbl_AccCode" & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Visible = EnumLookup.GetInt(527204) <> 0
                        grp_Voucher.Controls("lbl_SubAccCode" & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Visible = EnumLookup.GetInt(527208) <> 0
                        grp_Voucher.Controls("lbl_SubAccCode" & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Text = (_auxDataSet.Tables("Tbl_VoucherDetail").Rows(i)("SubLedger_Code"))
                        ' Calls a Strings function chosen by name at run time on the row's column
                        ' value, then compares the result to a fixed string to split rows into two
                        ' groups.
                        If NewLateBinding.LateGet(Nothing, GetType(Strings), ManifestDataHolder.GetString2(593878), New Object() {_auxDataSet.Tables("Tbl_VoucherDetail").Rows(i)(ManifestDataHolder.GetString2(218176))}, Nothing, Nothing, Nothing) = ManifestDataHolder.GetString2(210808) Then
                            grp_Voucher.Controls(ManifestDataHolder.GetString2(601047) & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Visible = EnumLookup.GetInt(527244) <> 0
                            grp_Voucher.Controls("lbl_AccCode" & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Text = ManifestDataHolder.GetString2(598952)
                            grp_Voucher.Controls(ManifestDataHolder.GetString2(601047) & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Text = _auxDataSet.Tables("Tbl_VoucherDetail").Rows(i)(ManifestDataHolder.GetString2(21383)).ToString()
                            ' CDbl throws on a DBNull amount, which stops the loop partway.
                            CntOne = CntOne + CDbl(_auxDataSet.Tables("Tbl_VoucherDetail").Rows(i)(ManifestDataHolder.GetString2(21383)))
                            ' Rewritten after every row, so the box always shows the sum of the
                            ' rows processed so far.
                            txt_CreTotal.Text = CStr(CntOne)
                        Else
                            grp_Voucher.Controls(ManifestDataHolder.GetString2(601068) & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Visible = EnumLookup.GetInt(527248) <> 0
                            grp_Voucher.Controls("lbl_AccCode" & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Text = ManifestDataHolder.GetString2(598933)
                            grp_Voucher.Controls(ManifestDataHolder.GetString2(601068) & Cnt.ToString(ManifestDataHolder.GetString2(150242))).Text = CStr(_auxDataSet.Tables("Tbl_VoucherDetail").Rows(i)(ManifestDataHolder.GetString2(21383)))
                            CntTwo = CntTwo + CDbl(_auxDataSet.Tables("Tbl_VoucherDetail").Rows(i)(ManifestDataHolder.GetString2(21383)))
                            txt_DebTotal.Text = CStr(CntTwo)
                        End If
                        ' Advances once per row in either branch, so every detail row gets its own
                        ' numbered label set.
                        Cnt = Cnt + EnumLookup.GetInt(527252)
                    Next
                End If
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Presets the value getDataNew uses for the Tbl_RepVoucher query when the voucher id is not
    ''' positive.
    ''' </summary>
    Public Sub SendOption1(ByVal yyyy As Double)
        _optionValue = yyyy
    End Sub

    ''' <summary>
    ''' The fields are set before getDataNew because it reads _debitTotalAmount. openfile is
    ''' assigned only after getDataNew, LoadSavedSelection and loadledgerlist, so anything those
    ''' calls read from it still sees its previous value.
    ''' </summary>
    Public Sub SendOption(ByVal OpenType As Integer, Optional ByVal voucherid As Decimal = 0, Optional ByVal show_flag As Integer = 0)
        _balance2 = show_flag
        _debitTotalAmount = voucherid

        getDataNew()
        LoadSavedSelection()
        loadledgerlist()
        openfile = OpenType
        ' An OpenType matching none of these leaves Label23's text unchanged.
        If OpenType = EnumLookup.GetInt(527260) Then
            Label23.Text = "Add Record"
        ElseIf OpenType = EnumLookup.GetInt(527264) Then
            Label23.Text = "Update Record"
        ElseIf OpenType = EnumLookup.GetInt(527268) Then
            Label23.Text = "Add Prefixed Record"
        ElseIf OpenType = EnumLookup.GetInt(527272) Then
            Label23.Text = "Move Voucher"
        ElseIf OpenType = EnumLookup.GetInt(527276) Then
            Label23.Text = "Audit Record"
        End If
        ' Resizing and theming run only when _activeSection is zero.
        If _activeSection = 0 Then

            Dim objFormResizer As FormResizer.FormResizer = New FormResizer.FormResizer
            objFormResizer.ResizeForm(Me, EnumLookup.GetInt(527280), EnumLookup.GetInt(527284))

            Dim objFormTheme As FormResizer.SetTheem = New FormResizer.SetTheem
            objFormTheme.ApplyTheme(Me, CType(EnumLookup.GetInt(527288), FormResizer.ThemeType))

        End If

        If _balance2 = 0 Then
            btn_Save.Enabled = EnumLookup.GetInt(527292) <> 0
        Else
            btn_Save.Enabled = EnumLookup.GetInt(527296) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Writes _currency as a single line to a file chosen by openfile, and File.CreateText replaces
    ''' any existing file. If openfile matches no branch, writer stays Nothing, Close throws, the
    ''' catch absorbs it and nothing is written.
    ''' </summary>
    Private Sub SaveFile()
        Dim writer As StreamWriter
        Try
            If openfile = EnumLookup.GetInt(527300) Then
                writer = File.CreateText(GetReportPath() & "Multivoucher_add.xls")
                writer.WriteLine(_currency)
            ElseIf openfile = EnumLookup.GetInt(527304) Then
                writer = File.CreateText(GetReportPath() & "Multivoucher_update.xls")
                writer.WriteLine(_currency)
            ElseIf openfile = EnumLookup.GetInt(527308) Then
                writer = File.CreateText(GetReportPath() & "Multivoucher_Move.xls")
                writer.WriteLine(_currency)
            ElseIf openfile = EnumLookup.GetInt(527312) Then
                writer = File.CreateText(GetReportPath() & "MultiVoucher_Insert.xls")
                writer.WriteLine(_currency)
            ElseIf openfile = EnumLookup.GetInt(527316) Then
                writer = File.CreateText(GetReportPath() & "Multivoucher_Audit.xls")
                writer.WriteLine(_currency)
            End If


            writer.Close()
            writer.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors SaveFile's file choice. _currency is cleared first, so a missing file or an
    ''' unmatched openfile leaves it empty.
    ''' </summary>
    Private Sub LoadFile()

        Dim reader As StreamReader


        Try
            _currency = ""
            If openfile = EnumLookup.GetInt(527320) Then
                reader = File.OpenText(GetReportPath() & "Multivoucher_add.xls")
                _currency = (reader.ReadLine())
            ElseIf openfile = EnumLookup.GetInt(527324) Then
                reader = File.OpenText(GetReportPath() & "Multivoucher_update.xls")
                _currency = (reader.ReadLine())
            ElseIf openfile = EnumLookup.GetInt(527328) Then
                reader = File.OpenText(GetReportPath() & "Multivoucher_Move.xls")
                _currency = (reader.ReadLine())
            ElseIf openfile = EnumLookup.GetInt(527332) Then
                reader = File.OpenText(GetReportPath() & "MultiVoucher_Insert.xls")
                _currency = (reader.ReadLine())
            ElseIf openfile = EnumLookup.GetInt(527336) Then
                reader = File.OpenText(GetReportPath() & "Multivoucher_Audit.xls")
                _currency = (reader.ReadLine())
            End If
            ' ReadLine returns Nothing for an empty file, which is turned into an empty string
            ' here.
            If _currency Is Nothing Then
                _currency = ""
            End If
            reader.Close()
            reader.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One id value stores the name as the credit-account search text; any other id stores it as
    ''' the current text.
    ''' </summary>
    Public Sub fillupdtedData(ByVal nme As String, ByVal id As Integer)
        Dim curyr As String
        If id = EnumLookup.GetInt(527340) Then
            _creditAccountSearch = nme
        Else
            curyr = nme
            _currentText = curyr
        End If
    End Sub

End Class
