Partial Public Class Frm_Splash
    Inherits System.Windows.Forms.Form

#Region "Validate Software CD Key"
    ''' <summary>
    ''' Checks the licence for the configured server type and loads the key's limits (companies,
    ''' years, users, edition) into the shared XBRL settings. Returns True only if the key
    ''' validated. Several failure paths call End, which stops the whole process at once, so in
    ''' those cases the caller never gets a return value.
    ''' </summary>
    Public Function isSoftwareActivated() As Boolean
        ' The entry is logged before any branching, so even a run that later ends the process
        ' through End leaves this record in the log.
        XBRL.objLog.MethodEntering("isSoftwareActivated")
        ' isactivated is the only value returned. It is set by CheckSettings in the local branch
        ' or by the ActDC check in the remote branch, and no later step sets it back to False.
        Dim isactivated = False

        ' Only LocalServer and RemoteServer are handled. Any other server type ends the process in
        ' the final Else branch.
        If XBRL.Type = XBRL.ServerType.LocalServer Then
            ' The Try covers the whole local check. An exception from the web utility, the disk
            ' number comparison, the key reads or the progress bar is logged, and the method then
            ' goes on to its common ending instead of ending the process.
            Try
                XBRL.objLog.Info("Type is LocalServer")
                ' One ClsMain instance is created per call. The disk number, the activation key,
                ' the CD key, the registration ID and the full key are all read from this same
                ' instance.
                Dim objWeb As New Microsoft.Web.WebUtil.ClsMain
                ' The disk number comes back as a String but is compared with a number on the next
                ' line. With late conversion the text is converted to Double, so a non-numeric
                ' disk number throws and lands in the Catch below, and the method returns False.
                Dim sDisk As String = objWeb.GetDiskNumber()
                ' The disk number is logged before the comparison on the next line, so a value
                ' that later fails conversion still appears in the log for diagnosis.
                XBRL.objLog.InfoFormat("Validating DiskNumber: {0}", sDisk)

                ' When the disk number equals 577389, no key check is made. The user sees the
                ' not-activated message and the process ends.
                If sDisk <> 577389 Then
                    ' GetActKey is read and passed straight to CheckSettings, and its Boolean
                    ' result becomes the method's result on this path. A False result skips the
                    ' band lookup and still returns normally, without ending the process.
                    isactivated = objWeb.CheckSettings(objWeb.GetActKey())
                    ' The result is logged before the progress bar changes, so it is recorded even
                    ' if the bar update throws.
                    XBRL.objLog.InfoFormat("Validation Result : {0} ", isactivated)
                    ' _progressValue is not declared in this method, so its value carries over
                    ' from earlier updates. This method only adds _progressStep to it and never
                    ' resets it.
                    _progressValue += _progressStep
                    ' ProgressBar.Value throws if it goes past the bar's Maximum. Here that
                    ' exception would reach the Catch below and skip every limit assignment, while
                    ' isactivated may already be True. Each successful path advances the bar
                    ' twice, once in its branch and once before returning.
                    ProgressBar1.Value = _progressValue
                    ' The key fields and the band table are touched only when CheckSettings
                    ' returned True. On False the shared XBRL limits keep whatever values they
                    ' held before this call.
                    If isactivated Then
                        ' The key and registration details are read only after CheckSettings has
                        ' accepted the activation key. The band lookup below works on this CDKey.
                        XBRL.CDKey = objWeb.Get_CDKey
                        ' RegistrationID and CDKeyFull are stored for use elsewhere. The band
                        ' lookup below reads only CDKey.
                        XBRL.RegistrationID = objWeb.Get_RegId
                        XBRL.CDKeyFull = objWeb.Get_CDKey_Full
                        ' Val reads only the leading numeric part and never throws. An empty or
                        ' non-numeric key gives 0 and falls into this lowest band. Each band is
                        ' half-open, [low, high), and the bands run without gaps from 0 up to
                        ' 99000000. Example: a key of "24500000" gives 5 companies, 3 years and
                        ' the Advance edition. Any new band must not overlap an existing one,
                        ' because the first matching ElseIf wins.
                        If 0 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 10000000 Then
                            ' This band and the next do not set ProductType or MaxYearAllowed_New,
                            ' so those keep whatever values they held before this call.
                            XBRL.MaxCompaniesAllowed = 1
                            XBRL.MaxYearAllowed = 1
                            ' Is2011Activated is cleared here, while Is2012Activated is left
                            ' untouched in this band and the next. A key such as "5000000" gives
                            ' Val 5000000, which lies in [0, 10000000), so the user gets 1 company
                            ' and 1 year.
                            XBRL.Is2011Activated = False
                        ElseIf 10000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 23000000 Then
                            ' A key of exactly 10000000 fails the strict test of the first band
                            ' and lands here, giving 3 companies and 2 years.
                            XBRL.MaxCompaniesAllowed = 3
                            XBRL.MaxYearAllowed = 2
                            XBRL.Is2011Activated = False
                        ElseIf 23000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 25000000 Then
                            ' Each band from 23000000 up to 33000000 sets Is2011Activated and
                            ' Is2012Activated both to True and gives a ProductType.
                            XBRL.MaxCompaniesAllowed = 5
                            XBRL.MaxYearAllowed = 3
                            XBRL.Is2011Activated = True
                            XBRL.Is2012Activated = True
                            XBRL.ProductType = XBRL.PType.Advance
                        ElseIf 25000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 27000000 Then
                            ' This band and the next one, 27000000 to 29000000, give the same 10
                            ' companies and 3 years. Only ProductType tells them apart.
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.MaxYearAllowed = 3
                            XBRL.Is2011Activated = True
                            XBRL.Is2012Activated = True
                            XBRL.ProductType = XBRL.PType.Enterprise
                        ElseIf 27000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 29000000 Then
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.MaxYearAllowed = 3
                            XBRL.Is2011Activated = True
                            XBRL.Is2012Activated = True
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 29000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 31000000 Then
                            ' The year limit rises to 4 here. The next band, 31000000 to 33000000,
                            ' gives 18 companies and 6 years.
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.MaxYearAllowed = 4
                            XBRL.Is2011Activated = True
                            XBRL.Is2012Activated = True
                            XBRL.ProductType = XBRL.PType.Professional
                        ElseIf 31000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 33000000 Then
                            ' Six years is the largest MaxYearAllowed in the bands below 43000000.
                            ' From 43000000 on, the limit becomes 10.
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.MaxYearAllowed = 6
                            XBRL.Is2011Activated = True
                            XBRL.Is2012Activated = True
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 33000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 36000000 Then
                            ' From this band upward, Is2011Activated and Is2012Activated are not
                            ' assigned. Instead IsActivatedForAllYears is set to False, and
                            ' MaxYearAllowed_New is always one more than MaxYearAllowed (3 -> 4,
                            ' 10 -> 11).
                            XBRL.MaxCompaniesAllowed = 1
                            ' From 33000000 to 43000000 the year limits stay at 3 and 4, while the
                            ' company limit climbs 1, 3, 5, 10 across the four bands, each with
                            ' the Standard type.
                            XBRL.MaxYearAllowed = 3
                            XBRL.MaxYearAllowed_New = 4
                            XBRL.IsActivatedForAllYears = False
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 36000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 39000000 Then
                            ' Like the band before it, this one spans three million values,
                            ' 36000000 up to 39000000. Every band from 39000000 upward spans two
                            ' million.
                            XBRL.MaxYearAllowed = 3
                            XBRL.MaxYearAllowed_New = 4
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 3
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 39000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 41000000 Then
                            ' A key of "40000000" falls in [39000000, 41000000) and gives 5
                            ' companies, 3 years and 4 for MaxYearAllowed_New.
                            XBRL.MaxYearAllowed = 3
                            XBRL.MaxYearAllowed_New = 4
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 5
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 41000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 43000000 Then
                            ' This is the last band with 3 years. A key of 43000000 moves to the
                            ' next band and its 10-year limit.
                            XBRL.MaxYearAllowed = 3
                            XBRL.MaxYearAllowed_New = 4
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 43000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 45000000 Then
                            ' From 43000000 up to 99000000, every band gives 10 years and 11 for
                            ' MaxYearAllowed_New. Only the company limit, 10 or 18, and
                            ' ProductType vary.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 45000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 47000000 Then
                            ' Same year limits as the band before, with the company limit raised
                            ' to 18.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Standard
                        ElseIf 47000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 49000000 Then
                            ' The limits match the 45000000 band. Only ProductType differs, so a
                            ' key moving between these two bands changes only the edition.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Professional
                        ElseIf 49000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 51000000 Then 'For Premium Pre
                            ' Keeps the limits of the two bands before it, 18 companies and 10
                            ' years, with its own ProductType.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.PremiumPre
                        ElseIf 51000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 53000000 Then 'For Lorraria
                            ' Same limits as the 49000000 band, again with a different
                            ' ProductType.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Lorraria
                        ElseIf 53000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 55000000 Then 'For Advance 2015
                            ' The company limit drops back to 10 here. A higher key therefore does
                            ' not mean a higher limit, and each band has to be read on its own.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Advance_2015
                        ElseIf 55000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 57000000 Then 'For Advance 2015 Upgrade
                            ' Gives exactly the same settings as the 53000000 band. A key in
                            ' either band yields 10 companies, 10 years and Advance_2015.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Advance_2015
                        ElseIf 57000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 59000000 Then
                            ' 10 companies with the Standard_2015 type.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Standard_2015
                        ElseIf 59000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 61000000 Then
                            ' 10 companies with the Enterprise_2015 type.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Enterprise_2015
                        ElseIf 61000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 63000000 Then
                            ' 10 companies and 10 years, with the Enterprise type that the
                            ' 25000000 band gives together with 3 years.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Enterprise
                        ElseIf 63000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 65000000 Then 'For Professional 2015
                            ' The company limit returns to 18 here, with the Professional_2015
                            ' type.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Professional_2015
                        ElseIf 65000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 67000000 Then 'For Premium 2015
                            ' This band and the next one, 67000000 to 69000000, give identical
                            ' settings: 18 companies, 10 years and PremiumPre_2015.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.PremiumPre_2015
                        ElseIf 67000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 69000000 Then 'For Premium Update 2015
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.PremiumPre_2015
                        ElseIf 69000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 71000000 Then 'For Premium Update 2015 Lorraria
                            ' 18 companies with the Lorraria_2015 type.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Lorraria_2015
                        ElseIf 71000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 73000000 Then
                            ' From here to 81000000, each band repeats an earlier one. This band
                            ' gives the same settings as 53000000: 10 companies and Advance_2015.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Advance_2015
                        ElseIf 73000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 75000000 Then
                            ' Gives the same settings as the 59000000 band: 10 companies and
                            ' Enterprise_2015.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Enterprise_2015
                        ElseIf 75000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 77000000 Then
                            ' Gives the same settings as the 57000000 band: 10 companies and
                            ' Standard_2015.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 10
                            XBRL.ProductType = XBRL.PType.Standard_2015
                        ElseIf 77000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 79000000 Then
                            ' Gives the same settings as the 65000000 band: 18 companies and
                            ' PremiumPre_2015.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.PremiumPre_2015
                        ElseIf 79000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 81000000 Then
                            ' Gives the same settings as the 69000000 band: 18 companies and
                            ' Lorraria_2015.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Lorraria_2015
                        ElseIf 81000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 83000000 Then
                            ' From 81000000 to 99000000, every band gives 18 companies. The type
                            ' cycles through Advance_2019, Enterprise_2019 and Standard_2019,
                            ' repeating every six million.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Advance_2019
                        ElseIf 83000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 85000000 Then
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Enterprise_2019
                        ElseIf 85000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 87000000 Then
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Standard_2019
                        ElseIf 87000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 89000000 Then
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Advance_2019
                        ElseIf 89000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 91000000 Then
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Enterprise_2019
                        ElseIf 91000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 93000000 Then
                            ' A key of "92000000" falls in [91000000, 93000000) and gives 18
                            ' companies, 10 years, 11 for MaxYearAllowed_New and Standard_2019.
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Standard_2019
                        ElseIf 93000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 95000000 Then
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Advance_2019
                        ElseIf 95000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 97000000 Then
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            XBRL.ProductType = XBRL.PType.Enterprise_2019
                        ElseIf 97000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 99000000 Then
                            XBRL.MaxYearAllowed = 10
                            XBRL.MaxYearAllowed_New = 11
                            XBRL.IsActivatedForAllYears = False
                            XBRL.MaxCompaniesAllowed = 18
                            ' A key of 99000000 or more, or a negative key, matches no band. The
                            ' limits then stay unchanged, yet isactivated is still True.
                            XBRL.ProductType = XBRL.PType.Standard_2019
                        End If

                    End If
                Else
                    ' The result of the message box is not used. The process ends right after the
                    ' user clicks OK.
                    Dim iret = MsgBox("Software not activated. Please use the product key provided to you to activate your software.", MsgBoxStyle.OkOnly)
                    End
                End If
            Catch ex As Exception
                ' An exception is only logged here. isactivated keeps the value it had when the
                ' exception was thrown, so a failure after a successful CheckSettings can still
                ' return True with no limits applied.
                XBRL.objLog.InfoFormat("Problem while contacting web service: {0} ", ex.ToString())
            End Try
        ElseIf XBRL.Type = XBRL.ServerType.RemoteServer Then
            ' The inner Try blocks end the process on their own failures. This outer Catch
            ' therefore only sees exceptions from the progress bar, the key reads, the ActDC
            ' calls, the activation queries or the band table.
            Try
                XBRL.objLog.Info("Type is RemoteServer")
                ' One RemoteServer instance answers every query in this branch: the application
                ' path, the server version, the client check, the key, the registration ID and the
                ' activation flags.
                Dim objRemote As New RemoteClass.RemoteServer
                ' webservice_loc is declared outside the inner Try so that the value assigned
                ' inside it can be logged. In this method the address is only logged.
                Dim webservice_loc = ""
                Try
                    ' Any failure while resolving the address, reading the server version or
                    ' building the local config string ends the process through this Catch. The
                    ' address and both versions are only logged.
                    webservice_loc = XBRL.RemoteServerAddress("AccNo", XBRL.ServerName, "AppPath", objRemote.GetApplicationPath())
                    ' The resolved address goes to the log only. The queries that follow go
                    ' through objRemote and do not take this value.
                    XBRL.objLog.Info(webservice_loc)
                    ' The server and local versions are logged one after the other but not
                    ' compared, so a difference between them does not stop activation.
                    XBRL.objLog.Info("Serverversion :" + objRemote.GetServerVersion())
                    XBRL.objLog.Info("Local version :" + BuildConfigString())
                Catch ex As Exception
                    ' The full exception text is logged at Error level, while the user sees only a
                    ' general configuration message.
                    XBRL.objLog.Error("Problem while contacting web service (Reg validation):" + ex.ToString())
                    ' MessageBox.Show blocks until the user closes it, so End runs only after the
                    ' message has been acknowledged. iret is not read.
                    Dim iret = MessageBox.Show("Required Configuration not proper,Contact Software Vendor for  proper Settings", "Activation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End
                End Try

                ' This step is added only after the address lookup has succeeded, because a
                ' failure there has already ended the process.
                _progressValue += _progressStep
                ProgressBar1.Value = _progressValue
                ' This inner Try treats an exception from the client check the same way as a
                ' rejection. Both show the same licence text and end the process.
                Try
                    ' A machine that is not registered on the licence server, or any error during
                    ' the check, ends the process. A valid client simply falls through.
                    If objRemote.IsValidClient(Environment.MachineName) Then

                    Else
                        ' The rejection path shows the message without logging it. The exception
                        ' path below logs the same text together with the exception.
                        Dim iret = MessageBox.Show("Software License is not Enabled for this computer,Contact Software Vendor for  proper Settings")
                        End
                    End If
                Catch ex As Exception
                    ' strMSG holds the text once, so the log entry and the message box show the
                    ' same wording.
                    Dim strMSG As String = "Software License is not Enabled for this computer,Contact Software Vendor for  proper Settings"
                    XBRL.objLog.Error(strMSG + ex.ToString())
                    Dim iret = MessageBox.Show(strMSG)
                    End
                End Try
                ' CDKeyFull keeps the key exactly as the server returned it. CDKey is replaced
                ' below with the ActDC result once the server reports an active version.
                XBRL.CDKey = objRemote.GetCdKey()
                XBRL.CDKeyFull = objRemote.GetCdKey()
                ' RegistrationID is read here for the ActDC check. It is read again from the
                ' server after the version check passes.
                XBRL.RegistrationID = objRemote.GetRegId()
                ' Activation requires both ActDC results to be non-empty. VB's And evaluates both
                ' sides, so both ActDC calls always run.
                If CommonFunction.ActDC(XBRL.CDKey) <> "" And CommonFunction.ActDC(XBRL.RegistrationID) <> "" Then
                    ' If either ActDC result is empty, isactivated stays False, but the version
                    ' checks and the band lookup below still run.
                    isactivated = True
                End If

                ' Or does not short-circuit, so every one of these server queries is made on each
                ' start. If none of them reports an active version, the process ends in the Else
                ' branch below.
                Dim isSvrVersionActive = (objRemote.IsSoftwareActivated2012() Or objRemote.IsSoftwareActivated2011())
                ' The method gets past this test only when at least one of the three server
                ' queries returns True, so the band lookup runs only for an active server version.
                If isSvrVersionActive Or objRemote.IsSoftwareActivatedAllYears() Then
                    ' The band lookup in this branch uses this ActDC result, not the raw server
                    ' key stored in CDKeyFull.
                    XBRL.CDKey = CommonFunction.ActDC(objRemote.GetCdKey(), 5, InStr(objRemote.GetCdKey(), ""))
                    ' GetRegId is called again, and its result replaces the registration ID read
                    ' before the ActDC check.
                    XBRL.RegistrationID = objRemote.GetRegId
                    ' The band boundaries and the company and year limits match the LocalServer
                    ' table. In this branch, however, ProductType is set as a plain number and
                    ' MaxUsersAllowed is added. MaxUsersAllowed always equals MaxCompaniesAllowed
                    ' here; for example, a key in [23000000, 25000000) gives 5 companies, 3 years,
                    ' 5 users and type 2. As in the local branch, Val maps a non-numeric result to
                    ' 0, which gives the single-user band.
                    If 0 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 10000000 Then
                        ' Unlike the LocalServer table, the first two bands also set ProductType
                        ' and Is2012Activated, so a low key clears both flags and leaves no
                        ' earlier type in place.
                        XBRL.MaxCompaniesAllowed = 1
                        XBRL.MaxYearAllowed = 1
                        XBRL.Is2011Activated = False
                        XBRL.ProductType = 0
                        XBRL.Is2012Activated = False
                        XBRL.MaxUsersAllowed = 1
                    ElseIf 10000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 23000000 Then
                        ' A key of "12000000" falls in [10000000, 23000000) and gives 3 companies,
                        ' 2 years, type 1 and 3 users.
                        XBRL.MaxCompaniesAllowed = 3
                        XBRL.MaxYearAllowed = 2
                        XBRL.ProductType = 1
                        XBRL.Is2011Activated = False
                        XBRL.Is2012Activated = False
                        XBRL.MaxUsersAllowed = 3
                    ElseIf 23000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 25000000 Then
                        XBRL.MaxCompaniesAllowed = 5
                        XBRL.MaxYearAllowed = 3
                        XBRL.ProductType = 2
                        XBRL.Is2011Activated = True
                        XBRL.Is2012Activated = True
                        XBRL.MaxUsersAllowed = 5
                    ElseIf 25000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 27000000 Then
                        ' This band sets type 3, and the next one sets type 5. No band in this
                        ' table sets type 4.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 3
                        XBRL.ProductType = 3
                        XBRL.Is2011Activated = True
                        XBRL.Is2012Activated = True
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 27000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 29000000 Then
                        ' ProductType 5 here and in each band from 33000000 up to 47000000. The
                        ' 29000000 and 31000000 bands follow with 6 and 7.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 3
                        XBRL.ProductType = 5
                        XBRL.Is2011Activated = True
                        XBRL.Is2012Activated = True
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 29000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 31000000 Then
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 4
                        XBRL.ProductType = 6
                        XBRL.Is2011Activated = True
                        XBRL.Is2012Activated = True
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 31000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 33000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 6
                        XBRL.ProductType = 7
                        XBRL.Is2011Activated = True
                        XBRL.Is2012Activated = True
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 33000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 36000000 Then
                        ' Like the 0 band, this band allows a single company and a single user,
                        ' but it gives 3 years instead of 1.
                        XBRL.MaxCompaniesAllowed = 1
                        XBRL.MaxYearAllowed = 3
                        XBRL.MaxYearAllowed_New = 4
                        XBRL.ProductType = 5
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 1
                    ElseIf 36000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 39000000 Then
                        ' From here to 43000000 the user limit follows the company limit: 3, 5,
                        ' then 10.
                        XBRL.MaxCompaniesAllowed = 3
                        XBRL.MaxYearAllowed = 3
                        XBRL.MaxYearAllowed_New = 4
                        XBRL.ProductType = 5
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 3
                    ElseIf 39000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 41000000 Then
                        XBRL.MaxCompaniesAllowed = 5
                        XBRL.MaxYearAllowed = 3
                        XBRL.MaxYearAllowed_New = 4
                        XBRL.ProductType = 5
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 5
                    ElseIf 41000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 43000000 Then
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 3
                        XBRL.MaxYearAllowed_New = 4
                        XBRL.ProductType = 5
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 43000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 45000000 Then
                        ' From this band on, every band gives 10 years and 11 for
                        ' MaxYearAllowed_New.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 5
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 45000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 47000000 Then
                        ' 18 companies and 18 users with type 5. The next two bands keep these
                        ' limits and move the type to 6 and then 7.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 5
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 47000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 49000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 6
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 49000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 51000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 7
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 51000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 53000000 Then
                        ' 18 companies and users with type 8.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 8
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 53000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 55000000 Then
                        ' The company and user limits drop back to 10 here, with type 9, the same
                        ' values as the next band.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 9
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 55000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 57000000 Then
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 9
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 57000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 59000000 Then
                        ' 10 companies and users with type 10.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 10
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 59000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 61000000 Then
                        ' 10 companies and users with type 11.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 11
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 61000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 63000000 Then
                        ' 10 companies and users with type 12.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 12
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 63000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 65000000 Then
                        ' 18 companies and users with type 13.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 13
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 65000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 67000000 Then
                        ' This band and the next one, 67000000 to 69000000, give identical
                        ' settings with type 14.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 14
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 67000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 69000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 14
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 69000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 71000000 Then
                        ' 18 companies and users with type 15.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 15
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 71000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 73000000 Then
                        ' From here to 81000000, each band repeats an earlier one. This band
                        ' matches 53000000: 10 companies and users with type 9.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 9
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 73000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 75000000 Then
                        ' Matches the 59000000 band, with type 11.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 11
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 75000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 77000000 Then
                        ' Matches the 57000000 band, with type 10.
                        XBRL.MaxCompaniesAllowed = 10
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 10
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 10
                    ElseIf 77000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 79000000 Then
                        ' Matches the 65000000 band: 18 companies and users with type 14.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 14
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 79000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 81000000 Then
                        ' Matches the 69000000 band, with type 15.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 15
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 81000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 83000000 Then
                        ' From 81000000 to 99000000, every band gives 18 companies and 18 users.
                        ' The types run 16, 17, 16, 17, 18, 19, 17, 18, 19 across the nine bands.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 16
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 83000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 85000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 17
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 85000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 87000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 16
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 87000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 89000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 17
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 89000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 91000000 Then
                        ' A key of "90000000" falls in [89000000, 91000000) and gives 18
                        ' companies, 10 years, 18 users and type 18.
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 18
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 91000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 93000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 19
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 93000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 95000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 17
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 95000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 97000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 18
                        XBRL.IsActivatedForAllYears = False
                        XBRL.MaxUsersAllowed = 18
                    ElseIf 97000000 <= Val(XBRL.CDKey) And Val(XBRL.CDKey) < 99000000 Then
                        XBRL.MaxCompaniesAllowed = 18
                        XBRL.MaxYearAllowed = 10
                        XBRL.MaxYearAllowed_New = 11
                        XBRL.ProductType = 19
                        XBRL.IsActivatedForAllYears = False
                        ' A key of 99000000 or more matches no band. The limits keep their earlier
                        ' values, while isactivated reflects only the ActDC check above.
                        XBRL.MaxUsersAllowed = 18
                    End If
                Else
                    ' ConnectionStatus is added to the message so the user can see the state of
                    ' the server connection before the process ends.
                    Dim iret = MsgBox("Software not activated on the license server. " & App.AppSettings.ConnectionStatus, MsgBoxStyle.OkOnly)
                    End
                End If
            Catch ex As Exception
                ' An exception is only logged here. If it happens after the ActDC check,
                ' isactivated can already be True while some or all limits are still unset.
                XBRL.objLog.Error("Problem while contacting web service(Registration validation): " + ex.ToString())
            End Try
        Else
            End
        End If
        ' On a local run whose exception came before the branch's own progress step, the step
        ' added here is the only one.
        _progressValue += _progressStep
        ' This assignment sits outside every Try, so an out-of-range ProgressBar value here throws
        ' to the caller instead of being logged.
        ProgressBar1.Value = _progressValue
        ' This line is reached only on paths that did not call End. A False result here means an
        ' exception was logged earlier.
        XBRL.objLog.Info("isactivated : " + isactivated.ToString())
        ' The caller receives True only if the activation check in the branch passed. The band
        ' limits may or may not have been applied, depending on where an exception stopped the
        ' branch.
        Return isactivated
    End Function
#End Region
End Class
