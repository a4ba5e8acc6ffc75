' Loads the share-capital rows for the requested period into a list view and checks the share
' figures the user enters. LoadShareDetails reads a DSN from configuration and opens the remote
' connection. It then runs a stored procedure for ReqPeriodID into _shareDataSet2 and writes one
' list row per data row, in a fixed column order. Two key handlers multiply nominal value by share
' count to fill the total boxes. ValidateShareCapital walks an ordered chain of rules, shows the
' message for the first one broken, and returns True only when every rule passes.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports RemoteClass
Imports WebControl
Imports Ionic.Zip
Imports BrasatiaDownload
Imports System.Data.SqlClient
#End Region

Partial Public Class Frm_Detailsofsharecapital
    Inherits Form

#Region "Variables"

#Region "Form Level Objects"
#End Region

#End Region

#Region "Local Functions"
    Private Sub LoadShareDetails()
        Try
            _shareDataSet2 = New DataSet
            ' If the config field comes back Nothing, an empty string is passed instead. The
            ' connection must be initialised before GetDataSet below can use DBConnection.
            Dim usedsnr As String = XY_DB.Get_Config_Field(Ent_id, "Remote_DSN")
            Dim dsn = CmnFunction.GetConnectionString(If(usedsnr, ""), Us.UsernameUrl)
            _remoteServer.InitialiseConn(DBConnection, CmnFunction.CheckNullString(dsn), UserCode, User_Type)

            ' The procedure fills a table named "datatesub", and the loop reads it as Tables(0),
            ' the first table in the freshly created dataset.
            _remoteServer.GetDataSet(DBConnection, "sp_GetDetailsofShareCapital", ReqPeriodID, _shareDataSet2, "datatesub")
            Dim nitm As ListViewItem
            Dim Slno As Integer
            Dim strType As String

            nitm = New ListViewItem
            Slno = 1

            ' Clearing first means a reload replaces the rows instead of adding to them.
            CmnFunction.ClearList(lst_sharedetails)


            ' strType is set once here, outside the loop. When a row's scheme name matches neither
            ' constant, the row keeps the suffix chosen for the previous row, or an empty suffix
            ' if no earlier row matched.
            strType = ""
            If _shareDataSet2.Tables(0).Rows.Count > 0 Then
                ' Rows must have columns before any field is read by name.
                If _shareDataSet2.Tables(0).Rows(0).ItemArray.Length > 0 Then

                    For Each r_Ds In _shareDataSet2.Tables(0).Rows
                        ' The first column is a running serial number that starts at 1 and grows
                        ' by one per row, so three rows are numbered 1, 2 and 3.
                        nitm = lst_sharedetails.Items().Add(CStr(Slno))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblshares_authorised")))
                        If r_Ds("strschemename") = ClassOfShares Then
                            strType = "Nominal"
                        ElseIf r_Ds("strschemename") = ClassOfSharesWithPercentage Then
                            strType = "Number"
                        End If
                        ' The type word is glued onto the stored text with no separator. For
                        ' example, "X" with a ClassOfShares scheme shows as "XNominal".
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("strfixedfields_cr") & strType))

                        ' The order of these sub-items must match the column order of
                        ' lst_sharedetails, because cells are placed by position, not by name.
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("Sec_Name")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblpaidup_shares")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbloriginal_cost")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblcalls_unpaid")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblforfeited_shares")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblshares_reserved")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblother_equity")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("strdesc_other")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblshares_subscribed")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblsubs_notpaidup")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblshares_issued")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblsubs_paidup")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("strdesc_shareclass")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("strdesc_addnlinfo")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblnominal_value_auth")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbltotal_value_auth")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblnominal_value_shareissued")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbltotal_value_shareissued")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblnominal_value_subscribed")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbltotal_value_subscribed")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblnominal_value_subscribed_notpaid")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbltotal_value_subscribed_notpaid")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblnominal_value_subscribed_paid")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbltotal_value_subscribed_paid")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblnominal_value_paidup")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbltotal_value_paidup")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblnominal_value_prev")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dbl_Tot_nominal_value_prev")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("dblshares_paidup")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("str_Issued_Type")))
                        nitm.SubItems.Add(CmnFunction.CheckNullString(r_Ds("Coy_id")))
                        Slno += 1
                    Next
                End If
            End If
        Catch exp As Exception
            ' Any failure while loading is logged and reported with a generic message. Rows added
            ' before the failure stay in the list.
            LogError(exp)
            Msg_error()
            Exit Sub
        End Try
    End Sub

#End Region

    Private Sub CalculateAuthTotalValue(sender As Object, e As KeyEventArgs)
        Dim total As Decimal
        ' Example: a nominal value of 10 and 500 shares give 5000, which ScaleAndFormatAmount
        ' turns into the displayed total.
        total = CDec(txt_AuthNominalvalue.Text) * CDec(txt_AuthShareNum.Text)
        txt_AuthTotalvalue.Text = ScaleAndFormatAmount(total.ToString(""))
    End Sub

    ''' <summary>
    ''' Works like CalculateAuthTotalValue, using the issued-share boxes instead.
    ''' </summary>
    Private Sub CalculateIssuedTotalValue(sender As Object, e As KeyEventArgs)
        Dim total As Decimal
        total = CDec(txt_IssuedNominalvalue.Text) * CDec(txt_IssuedShareNum.Text)
        txt_IssuedTotalvalue.Text = ScaleAndFormatAmount(total.ToString(""))
    End Sub

    Private Sub OnShareFieldKeyUp(sender As Object, e As KeyEventArgs)

    End Sub

    Private Sub OnValueFieldKeyUp(sender As Object, e As KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Returns False through every Exit Function, since that is the default Boolean value. Only the
    ''' final Else sets True.
    ''' </summary>
    Private Function ValidateShareCapital() As Boolean
        Dim strChkdata As Boolean = False
        ' CInt rounds, so an authorised entry below 0.5 counts as zero here and triggers this
        ' message. Or evaluates both sides.
        If CInt(CheckNullNum(txt_AuthNominalvalue.Text)) = 0 Or CInt(CheckNullNum(txt_AuthShareNum.Text)) = 0 Then
            Dim result = MsgBox("Please Enter Authorised Share Number and Nominal Value", MsgBoxStyle.OkOnly)
            Exit Function
        ElseIf CDec(CheckNullNum(txt_IssuedNominalvalue.Text)) > CDec(CheckNullNum(txt_AuthNominalvalue.Text)) Then
            Dim result = MsgBox("Values of Issued Shares-Nominal value should not be greater than Authorised Shares-Nominal value", MsgBoxStyle.OkOnly)
            Exit Function
        ElseIf CDec(CheckNullNum(txt_IssuedShareNum.Text)) > CDec(CheckNullNum(txt_AuthShareNum.Text)) Then
            Dim result = MsgBox("Values of Issued Shares-Number  should not be greater than Authorised Shares-Number", MsgBoxStyle.OkOnly)
            Exit Function
        ElseIf CDec(CheckNullNum(txt_subpaidupnominal.Text)) > CDec(CheckNullNum(txt_IssuedNominalvalue.Text)) Then
            Dim result = MsgBox("Values of Subscribed Paid up-Nominal value   should not be greater than Issued Shares-Nominal value ", MsgBoxStyle.OkOnly)
            Exit Function
        ElseIf CDec(CheckNullNum(txt_subnotpaidupnominal.Text)) > CDec(CheckNullNum(txt_IssuedNominalvalue.Text)) And CDec(CheckNullNum(txt_subpaidupnominal.Text)) = 0 Then
            Dim result = MsgBox("Values of Subscribed- Nominal value (Not Paidup)  should not be greater than Issued Shares-Nominal value  ", MsgBoxStyle.OkOnly)
            Exit Function
        ElseIf CDec(CheckNullNum(txt_SubscribedShareNum.Text)) > CDec(CheckNullNum(txt_IssuedShareNum.Text)) Then
            Dim result = MsgBox("Values of Subscribed  - Number should not be greater than Issued Shares-Number ", MsgBoxStyle.OkOnly)
            Exit Function
        ElseIf CDec(CheckNullNum(txt_PaidupShareNum.Text)) > CDec(CheckNullNum(txt_SubscribedShareNum.Text)) Then
            Dim result = MsgBox("Values of Paid up - Number should not be greater than Subscribed  - Number ", MsgBoxStyle.OkOnly)
            Exit Function
        Else
            strChkdata = True
            Return strChkdata
        End If
    End Function


End Class
