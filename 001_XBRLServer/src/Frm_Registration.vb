' Activates a server licence from a three-part CD key, a registration ID prefilled from the
' machine, and a three-part activation key that is typed in or fetched from a web service.
' btn_ok_Click picks a scramble recipe from the numeric value of the first CD-key part and passes
' the scrambled parts to getHScramble, which derives the expected activation parts through
' mdl_startUP helpers and compares them with the text boxes. On a match, SaveSettings2012MU writes
' an ini file and then calls setServerInformation, which fills the shared RemoteClass.XBRL object
' with limits chosen from a second range table. Some of those ranges also call SaveComboInfo,
' which copies files into sibling folders. The form cannot be closed until mdl_startUP's 2011
' settings check passes, and a link label looks up client details online using a CD key read from
' ini files in the system folder.
Imports System.Security.Cryptography
Imports System.Math
Imports System.IO
Imports System.Xml
Public Class Frm_Registration

    Public Declare Function GetHardDiskId Lib "HDisk.dll" Alias "GetHardDiskId" () As Long
    ''' <summary>
    ''' The three scrambled 5-character slices of the registration ID. getHScramble sets them, and
    ''' SaveSettings2012MU writes them as the ini file's second line, so getHScramble must run
    ''' first.
    ''' </summary>
    Dim strRegNo1, strRegNo2, strRegNo3 As String
    Dim RegKey1 As String
    Dim RegKey2 As String
    Dim RegKey3 As String
    ''' <summary>
    ''' Expected activation parts that getHScramble derives and then compares with txt_ActKey1–3.
    ''' </summary>
    Dim ActKey1 As String
    Dim ActKey2 As String
    Dim ActKey3 As String

    ''' <summary>
    ''' Takes the three scrambled CD-key parts from btn_ok_Click and pads the registration ID to 16
    ''' characters. It cuts that into slices 1–5, 6–10 and 11–15, so the 16th character never
    ''' counts. Each slice is scrambled and combined with its CD-key part to get an expected
    ''' activation part. If all three expected parts are non-empty and equal the typed ones, the
    ''' settings are saved and the form is hidden. If they differ, a balloon error is shown. If any
    ''' expected part is empty, nothing visible happens. No value is returned.
    ''' </summary>
    Private Function getHScramble(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String)
        Dim checkKey1, checkKey2, checkKey3 As String
        ' Example: a registration ID of "ABC" is padded with the first 13 characters of the fixed
        ' filler to "ABC3713043789101". The slices are then "ABC37", "13043" and "78910".
        checkKey1 = makeString16Charlong(txt_RegKey.Text)
        strRegNo1 = Mid(checkKey1, 1, 5)
        strRegNo2 = Mid(checkKey1, 6, 5)
        strRegNo3 = Mid(checkKey1, 11, 5)

        ' Every slice uses the same scramble parameters (7, 0). Only the CD-key parts get
        ' range-specific parameters, and those are applied in btn_ok_Click.
        strRegNo1 = mdl_startUP.getScramblekey(strRegNo1, 7, 0)
        strRegNo2 = mdl_startUP.getScramblekey(strRegNo2, 7, 0)
        strRegNo3 = mdl_startUP.getScramblekey(strRegNo3, 7, 0)

        RegKey1 = strRegNo1
        RegKey2 = strRegNo2
        RegKey3 = strRegNo3

        ' The length of the first CD-key part picks the generator: exactly 6 characters uses
        ' generatingKey, and any other length (for example 5) uses generatingKey2. The
        ' activation-box TextChanged handlers use the same 5/6 split when deciding when to move
        ' focus.
        If txt_CdKey1.Text.Length = 6 Then
            ActKey1 = mdl_startUP.generatingKey(strRegNo1, scdKey1)
            ActKey2 = mdl_startUP.generatingKey(strRegNo2, scdKey2)
            ActKey3 = mdl_startUP.generatingKey(strRegNo3, scdKey3)
        Else
            ActKey1 = mdl_startUP.generatingKey2(strRegNo1, scdKey1)
            ActKey2 = mdl_startUP.generatingKey2(strRegNo2, scdKey2)
            ActKey3 = mdl_startUP.generatingKey2(strRegNo3, scdKey3)

        End If

        ' An empty expected part is treated as a silent failure. No tooltip is shown and the form
        ' stays open.
        If ActKey1 <> "" And ActKey2 <> "" And ActKey3 <> "" Then

            ' Plain string equality, so case matters. The activation boxes are upper-cased as they
            ' are typed, which makes the comparison work for keys typed in lower case.
            If ActKey1 = txt_ActKey1.Text And ActKey2 = txt_ActKey2.Text And ActKey3 = txt_ActKey3.Text Then
                mdl_startUP.WriteLog("Saving Settings1")


                '' Multiuser Entries

                If (Val(txt_CdKey1.Text) >= 765001 And Val(txt_CdKey1.Text) < 766001) Or (Val(txt_CdKey1.Text) >= 774001 And Val(txt_CdKey1.Text) < 778001) Or (Val(txt_CdKey1.Text) >= 780001 And Val(txt_CdKey1.Text) < 784001) Or (Val(txt_CdKey1.Text) >= 786001 And Val(txt_CdKey1.Text) < 790001) Or (Val(txt_CdKey1.Text) >= 353200 And Val(txt_CdKey1.Text) < 354100) Or (Val(txt_CdKey1.Text) >= 351500 And Val(txt_CdKey1.Text) < 352400) Or (Val(txt_CdKey1.Text) >= 350200 And Val(txt_CdKey1.Text) < 351500) Or (Val(txt_CdKey1.Text) >= 625001 And Val(txt_CdKey1.Text) < 630001) Or (Val(txt_CdKey1.Text) >= 640001 And Val(txt_CdKey1.Text) < 650001) Then
                    mdl_startUP.WriteLog("Saving Settings")
                    SaveSettings2012MU()

                End If
                ' The form instance kept in mdl_startUP is hidden even when the key is outside the
                ' save ranges, so closing depends on the activation matching, not on the range.
                mdl_startUP.glb_frm_Registration.Hide()
                mdl_startUP.glb_frm_Registration.Visible = False
            Else

                ' Reached when the expected parts exist but differ from the typed ones. Focus
                ' returns to the first activation box for correction.
                mdl_startUP.ShowToolTip(txt_ActKey1, mdl_startUP.TT, "Registration", "Please Check Registration Information", CBalloonToolTip.ttIconType.TTIconError, CBalloonToolTip.ttStyleEnum.TTBalloon, True)
                txt_ActKey1.Focus()
            End If
        End If

    End Function

    ''' <summary>
    ''' Writes three lines to Settings\XBRLSetingsMU2012.ini under the startup folder, replacing any
    ''' earlier file: the CD-key parts, the scrambled registration slices, and the typed activation
    ''' parts, each joined with '-'. A failed write is only logged. setServerInformation runs
    ''' afterwards whether or not the write succeeded.
    ''' </summary>
    Private Sub SaveSettings2012MU()
        Dim settpath As String = Application.StartupPath + "\Settings" + "\XBRLSetingsMU2012.ini"
        Try


            Dim strSettings As String

            ' Example line: CD-key parts 776800, 123456 and 654321 give "776800-123456-654321".
            ' WriteLine adds one more newline after the final vbNewLine, so the file ends with a
            ' blank line.
            strSettings = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text + vbNewLine
            strSettings = strSettings + strRegNo1 + "-" + strRegNo2 + "-" + strRegNo3 + vbNewLine
            strSettings = strSettings + txt_ActKey1.Text + "-" + txt_ActKey2.Text + "-" + txt_ActKey3.Text + vbNewLine
            Dim objStreamWriter As StreamWriter
            ' The second argument False opens the file for overwrite rather than append. A missing
            ' Settings folder raises an exception that the Catch below logs.
            objStreamWriter = New StreamWriter(settpath, False)
            objStreamWriter.WriteLine(strSettings)
            objStreamWriter.Close()
            objStreamWriter.Dispose()
        Catch ex As Exception
            mdl_startUP.WriteLog("Save multi user : " + ex.Message)
        End Try

        ' Placed after the Try block, so RemoteClass.XBRL is still filled from the text boxes when
        ' the file could not be written.
        setServerInformation()


    End Sub

    ''' <summary>
    ''' Takes the parent of the startup folder, for example C:\Apps from C:\Apps\Server. If a
    ''' sibling MCAOnlineServer folder exists and has no flcpy.dll marker, it creates the marker and
    ''' copies the activation ini and BackUP.enc across. The marker makes this a one-time step:
    ''' after it exists, later activations copy nothing. All errors in the copy block are swallowed.
    ''' Because the marker is written first, a copy that fails afterwards is not retried on the next
    ''' activation.
    ''' </summary>
    Private Sub SaveComboInfo()
        mdl_startUP.WriteLog("Saving Combo Settings")
        Dim startFile As String = ""
        startFile = Application.StartupPath.Substring(0, Application.StartupPath.LastIndexOf("\"))
        If Directory.Exists(startFile + "\MCAOnlineServer") = True Then
            If Directory.Exists(startFile + "\MCAOnlineServer") = True Then


                If Not File.Exists(startFile + "\MCAOnlineServer\flcpy.dll") Then
                    Try
                        ' The marker's content is a date-formatted string, but only the file's
                        ' existence is tested anywhere in this class.
                        System.IO.File.WriteAllText(startFile + "\MCAOnlineServer\flcpy.dll", DateTime.Today.ToString("ddmmyyyy"))
                        ' The third argument True overwrites an existing W23ACXBRLSERVER.ini in
                        ' the sibling folder.
                        System.IO.File.Copy(Application.StartupPath + "\Settings\XBRLSetingsMU2012.ini", startFile + "\MCAOnlineServer\W23ACXBRLSERVER.ini", True)
                        ' BackUP.enc goes to a separate sibling folder named W23ACXBRLSERVER, not
                        ' into MCAOnlineServer. If that folder is missing, the copy throws and the
                        ' exception is swallowed.
                        System.IO.File.Copy(Application.StartupPath + "\BackUP.enc", startFile + "\W23ACXBRLSERVER\BackUP.enc", True)

                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the shared RemoteClass.XBRL object from the text boxes and then applies limits from a
    ''' range table keyed on the first CD-key part. Val reads "776800-123456-654321" as 776800
    ''' because it stops at the first '-', so every test compares only that first part. Branches are
    ''' checked top to bottom and the first hit wins. A key that matches no branch keeps the
    ''' defaults set just below. MaxUsersAllowed has no default here and keeps whatever value the
    ''' object already held.
    ''' </summary>
    Private Sub setServerInformation()
        RemoteClass.XBRL.CDKey = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
        RemoteClass.XBRL.RegistrationID = txt_RegKey.Text
        RemoteClass.XBRL.ActivationKey = txt_ActKey1.Text + "-" + txt_ActKey2.Text + "-" + txt_ActKey3.Text
        ' Defaults for keys outside every branch: no company limit set, year limit 2011, Type 2,
        ' Version 1.
        RemoteClass.XBRL.MaxCompaniesAllowed = 0
        RemoteClass.XBRL.MaxYearAllowed = 2011
        RemoteClass.XBRL.ServerName = Environment.MachineName
        RemoteClass.XBRL.Type = 2
        RemoteClass.XBRL.Version = 1
        ' Runs before the range chain. Several branches below read mdl_startUP.glb_NoofUser, so
        ' this order must be kept.
        mdl_startUP.getMaxUser()
        ' The early branches (up to 788550) use year-flag fields: Is2011Activated and
        ' Is2012Activated with a concrete MaxYearAllowed. Later branches instead set
        ' MaxYearAllowed to 9999, give the real limit in MaxYearAllowed_New, and set
        ' IsActivatedForAllYears.
        If (Val(RemoteClass.XBRL.CDKey) >= 765001 And Val(RemoteClass.XBRL.CDKey) < 766001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 2011
            RemoteClass.XBRL.Is2011Activated = True
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.Is2012Activated = False
            RemoteClass.XBRL.MaxUsersAllowed = 5
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 774001 And Val(RemoteClass.XBRL.CDKey) < 774650) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 2012
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.Is2011Activated = True
            RemoteClass.XBRL.Is2012Activated = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 776000 And Val(RemoteClass.XBRL.CDKey) < 776750) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 2012
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.Is2011Activated = True
            RemoteClass.XBRL.Is2012Activated = True
            RemoteClass.XBRL.MaxUsersAllowed = 5
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 782001 And Val(RemoteClass.XBRL.CDKey) < 782550) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 2012
            RemoteClass.XBRL.ProductType = 2
            RemoteClass.XBRL.Is2011Activated = True
            RemoteClass.XBRL.Is2012Activated = True
            RemoteClass.XBRL.MaxUsersAllowed = 5
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 780001 And Val(RemoteClass.XBRL.CDKey) < 780550) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 2012
            RemoteClass.XBRL.ProductType = 2
            RemoteClass.XBRL.Is2011Activated = True
            RemoteClass.XBRL.Is2012Activated = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 786001 And Val(RemoteClass.XBRL.CDKey) < 786550) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 2012
            RemoteClass.XBRL.ProductType = 1
            RemoteClass.XBRL.Is2011Activated = True
            RemoteClass.XBRL.Is2012Activated = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 788001 And Val(RemoteClass.XBRL.CDKey) < 788550) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 2012
            RemoteClass.XBRL.ProductType = 1
            RemoteClass.XBRL.Is2011Activated = True
            RemoteClass.XBRL.Is2012Activated = True
            RemoteClass.XBRL.MaxUsersAllowed = 5
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 774650 And Val(RemoteClass.XBRL.CDKey) < 775030) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2013
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 776750 And Val(RemoteClass.XBRL.CDKey) < 777170) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2013
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 780550 And Val(RemoteClass.XBRL.CDKey) < 780805) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2013
            RemoteClass.XBRL.ProductType = 2
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 782550 And Val(RemoteClass.XBRL.CDKey) < 782810) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2013
            RemoteClass.XBRL.ProductType = 2
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 775030 And Val(RemoteClass.XBRL.CDKey) < 776001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2014
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 777170 And Val(RemoteClass.XBRL.CDKey) < 778001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2014
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 780805 And Val(RemoteClass.XBRL.CDKey) < 780805) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2014
            RemoteClass.XBRL.ProductType = 2
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 782810 And Val(RemoteClass.XBRL.CDKey) < 782930) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2014
            RemoteClass.XBRL.ProductType = 2
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 786550 And Val(RemoteClass.XBRL.CDKey) < 786830) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2014
            RemoteClass.XBRL.ProductType = 1
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 788550 And Val(RemoteClass.XBRL.CDKey) < 788820) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2014
            RemoteClass.XBRL.ProductType = 1
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser

        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 786830 And Val(RemoteClass.XBRL.CDKey) < 787040) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2015
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 780805 And Val(RemoteClass.XBRL.CDKey) < 781040) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2015
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 353200 And Val(RemoteClass.XBRL.CDKey) < 353270) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2015
            RemoteClass.XBRL.ProductType = 3
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 351500 And Val(RemoteClass.XBRL.CDKey) < 351570) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2015
            RemoteClass.XBRL.ProductType = 3
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()

        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 787040 And Val(RemoteClass.XBRL.CDKey) < 788001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2016
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 781040 And Val(RemoteClass.XBRL.CDKey) < 790001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2016
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 353270 And Val(RemoteClass.XBRL.CDKey) < 354100) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2016
            RemoteClass.XBRL.ProductType = 3
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()

        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 351570 And Val(RemoteClass.XBRL.CDKey) < 352400) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2016
            RemoteClass.XBRL.ProductType = 3
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 350200 And Val(RemoteClass.XBRL.CDKey) < 351500) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2017
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()

        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 781300 And Val(RemoteClass.XBRL.CDKey) < 782001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2017
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 625001 And Val(RemoteClass.XBRL.CDKey) < 625351) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2018
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 640001 And Val(RemoteClass.XBRL.CDKey) < 640301) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2018
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 625351 And Val(RemoteClass.XBRL.CDKey) < 625670) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2019
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 640301 And Val(RemoteClass.XBRL.CDKey) < 640620) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2019
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()

        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 625670 And Val(RemoteClass.XBRL.CDKey) < 625971) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2020
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 640620 And Val(RemoteClass.XBRL.CDKey) < 640921) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2020
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 625971 And Val(RemoteClass.XBRL.CDKey) < 626251) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2021
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 640921 And Val(RemoteClass.XBRL.CDKey) < 641201) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2021
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 626251 And Val(RemoteClass.XBRL.CDKey) < 626551) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2022
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 641201 And Val(RemoteClass.XBRL.CDKey) < 641501) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2022
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 626551 And Val(RemoteClass.XBRL.CDKey) < 626861) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2023
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 641501 And Val(RemoteClass.XBRL.CDKey) < 641801) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2023
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 626861 And Val(RemoteClass.XBRL.CDKey) < 627201) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2024
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 641801 And Val(RemoteClass.XBRL.CDKey) < 642101) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2024
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 627201 And Val(RemoteClass.XBRL.CDKey) < 627501) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2025
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 642101 And Val(RemoteClass.XBRL.CDKey) < 642401) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2025
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 627501 And Val(RemoteClass.XBRL.CDKey) < 630001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2026
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = 2
            SaveComboInfo()
        ElseIf (Val(RemoteClass.XBRL.CDKey) >= 642401 And Val(RemoteClass.XBRL.CDKey) < 650001) Then
            RemoteClass.XBRL.MaxCompaniesAllowed = 0
            RemoteClass.XBRL.MaxYearAllowed = 9999
            RemoteClass.XBRL.MaxYearAllowed_New = 2026
            RemoteClass.XBRL.ProductType = 0
            RemoteClass.XBRL.IsActivatedForAllYears = True
            RemoteClass.XBRL.MaxUsersAllowed = mdl_startUP.glb_NoofUser
            SaveComboInfo()
        End If
        ' Logs the final CD key, registration ID and user limit after whichever branch applied.
        ' The user limit may still be the value the object held before.
        mdl_startUP.WriteLog("Cd Key : " & RemoteClass.XBRL.CDKey.ToString)
        mdl_startUP.WriteLog("Reg Id : " & RemoteClass.XBRL.RegistrationID.ToString)
        mdl_startUP.WriteLog("Max User Allowed : " & RemoteClass.XBRL.MaxUsersAllowed.ToString)
    End Sub

    ''' <summary>
    ''' Returns exactly 16 characters. Shorter input is padded on the right with the leading
    ''' characters of a fixed digit string, and longer input is cut to its first 16 characters.
    ''' Example: a 10-character ID gets the first 6 filler characters "371304". An empty string
    ''' returns the filler itself.
    ''' </summary>
    Public Function makeString16Charlong(ByVal strValue1 As String) As String
        Dim secode As String = "3713043789101130"
        If Len(strValue1) < 16 Then
            makeString16Charlong = (strValue1 & Strings.Left(secode, 16 - Len(strValue1)))
        Else
            makeString16Charlong = (Strings.Left(strValue1, 16))

        End If
    End Function

    ''' <summary>
    ''' Pads or cuts the text to 16 characters and then walks it left to right. At each position,
    ''' every occurrence of that character is replaced with its digit from getNumber. Digits map to
    ''' themselves, so positions already converted do not change. Example: "AB1" becomes
    ''' "AB13713043789101", and then "1213713043789101".
    ''' </summary>
    Public Function fnTextToNumber(ByVal strText As String) As String
        strText = makeString16Charlong(strText)
        Dim i As Integer
        For i = 1 To Len(strText)
            strText = Replace(strText, Mid(strText, i, 1), getNumber(Mid(strText, i, 1)), 1, , CompareMethod.Text)
        Next
        fnTextToNumber = strText
    End Function

    Public Function getNumber(ByVal strChr As String) As Integer
        Select Case strChr
            Case "A"
                getNumber = 1
            Case "B"
                getNumber = 2
            Case "C"
                getNumber = 3
            Case "D"
                getNumber = 4
            Case "E"
                getNumber = 5
            Case "F"
                getNumber = 6
            Case "G"
                getNumber = 7
            Case "H"
                getNumber = 8
            Case "I"
                getNumber = 9
            Case "J"
                getNumber = 0
            Case "K"
                getNumber = 1
            Case "L"
                getNumber = 2
            Case "M"
                getNumber = 3
            Case "N"
                getNumber = 4
            Case "O"
                getNumber = 5
            Case "P"
                getNumber = 6
            Case "Q"
                getNumber = 7
            Case "R"
                getNumber = 8
            Case "S"
                getNumber = 9
            Case "T"
                getNumber = 0
            Case "U"
                getNumber = 1
            Case "V"
                getNumber = 2
            Case "W"
                getNumber = 3
            Case "X"
                getNumber = 4
            Case "Y"
                getNumber = 5
            Case "Z"
                getNumber = 6
            Case Else
                getNumber = CInt(Val(strChr))
        End Select
    End Function


    ''' <summary>
    ''' Validates the licence in two stages. First, user-count ranges require at least 5 users in
    ''' txt_NoOfUser, and the count is saved. Then the first CD-key part picks scramble parameters
    ''' for each part, and getHScramble checks the result. The user count is saved before the
    ''' activation check, so it stays saved even when the activation does not match. Any exception
    ''' is only logged.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Try
            Dim cdkey1, cdkey2, cdkey3 As String

            '' Multiuser Entries

            If (Val(txt_CdKey1.Text) >= 776750 And Val(txt_CdKey1.Text) < 778001) Or (Val(txt_CdKey1.Text) >= 782550 And Val(txt_CdKey1.Text) < 784001) Or (Val(txt_CdKey1.Text) >= 788550 And Val(txt_CdKey1.Text) < 790001) Or (Val(txt_CdKey1.Text) >= 780805 And Val(txt_CdKey1.Text) < 782001) Or (Val(txt_CdKey1.Text) >= 351500 And Val(txt_CdKey1.Text) < 352400) Or (Val(txt_CdKey1.Text) >= 640001 And Val(txt_CdKey1.Text) < 650001) Then
                ' Val of an empty or non-numeric box is 0, which fails this test. Example: "3"
                ' shows the tooltip and stops the click before any key is checked.
                If Val(txt_NoOfUser.Text) < 5 Then
                    mdl_startUP.ShowToolTip(txt_NoOfUser, mdl_startUP.TT, "Incorrect Number of User", "Enter the number of user for which you have purchased the license", CBalloonToolTip.ttIconType.TTIconError, CBalloonToolTip.ttStyleEnum.TTBalloon, True)
                    Exit Sub
                End If
                mdl_startUP.SaveNoOfUser(CInt(Val(txt_NoOfUser.Text)))

            ElseIf (Val(txt_CdKey1.Text) >= 353200 And Val(txt_CdKey1.Text) < 354100) Or (Val(txt_CdKey1.Text) >= 350200 And Val(txt_CdKey1.Text) < 351500) Or (Val(txt_CdKey1.Text) >= 625001 And Val(txt_CdKey1.Text) < 630001) Then
                mdl_startUP.SaveNoOfUser(2)
            End If
            ' Only this oldest span also records the registration ID in mdl_startUP.RegId. Every
            ' branch stores the joined CD key in mdl_startUP.CDId.
            If (Val(txt_CdKey1.Text) >= 765001 And Val(txt_CdKey1.Text) < 766001) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                mdl_startUP.RegId = txt_RegKey.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 3, 7592)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 7, 5192)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 9, 4285)
                getHScramble(cdkey1, cdkey2, cdkey3)

            ElseIf (Val(txt_CdKey1.Text) >= 774001 And Val(txt_CdKey1.Text) < 774650) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 1, 3390)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 3309)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 2, 1192)

                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 774650 And Val(txt_CdKey1.Text) < 776000) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 1, 3390)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 3309)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 2, 1192)

                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 776000 And Val(txt_CdKey1.Text) < 776750) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 1, 3390)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 3309)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 2, 1192)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 776750 And Val(txt_CdKey1.Text) < 778001) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 1, 3390)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 3309)
                ' The third part's recipe depends on the user count. With exactly 5 users it falls
                ' back to (2, 1192). Otherwise it uses (users×3, users×31); for example, 10 users
                ' give (30, 310).
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, IIf(Val(txt_NoOfUser.Text) = 5, 2, Val(txt_NoOfUser.Text) * 3), IIf(Val(txt_NoOfUser.Text) = 5, 1192, 31 * Val(txt_NoOfUser.Text)))
                getHScramble(cdkey1, cdkey2, cdkey3)


                '' Combo 2012 single user and multi user


            ElseIf (Val(txt_CdKey1.Text) >= 780001 And Val(txt_CdKey1.Text) < 780550) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 5, 6433)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 2, 2208)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 8, 1947)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 780550 And Val(txt_CdKey1.Text) < 780805) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 5, 6433)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 2, 2208)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 8, 1947)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 782001 And Val(txt_CdKey1.Text) < 782550) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 5, 6433)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 2, 2208)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 8, 1947)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 782550 And Val(txt_CdKey1.Text) < 782930) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 5, 6433)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 2, 2208)
                ' Same user-count pattern with this group's constants. Example: 8 users give (24,
                ' 296), while 5 users fall back to (8, 1947).
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, IIf(Val(txt_NoOfUser.Text) = 5, 8, Val(txt_NoOfUser.Text) * 3), IIf(Val(txt_NoOfUser.Text) = 5, 1947, 37 * Val(txt_NoOfUser.Text)))
                getHScramble(cdkey1, cdkey2, cdkey3)

                '' Combo 2013 single user and multi user


            ElseIf (Val(txt_CdKey1.Text) >= 786001 And Val(txt_CdKey1.Text) < 786550) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 1, 1100)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 786550 And Val(txt_CdKey1.Text) < 788001) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 1, 1100)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 788001 And Val(txt_CdKey1.Text) < 788550) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 1, 1100)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 788550 And Val(txt_CdKey1.Text) < 788820) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                ' With this group's constants, 6 users give (18, 234) and 5 users fall back to (1,
                ' 1100).
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, IIf(Val(txt_NoOfUser.Text) = 5, 1, Val(txt_NoOfUser.Text) * 3), IIf(Val(txt_NoOfUser.Text) = 5, 1100, 39 * Val(txt_NoOfUser.Text)))
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 780805 And Val(txt_CdKey1.Text) < 782001) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, IIf(Val(txt_NoOfUser.Text) = 5, 1, Val(txt_NoOfUser.Text) * 3), IIf(Val(txt_NoOfUser.Text) = 5, 1100, 39 * Val(txt_NoOfUser.Text)))
                getHScramble(cdkey1, cdkey2, cdkey3)

            ElseIf (Val(txt_CdKey1.Text) >= 353200 And Val(txt_CdKey1.Text) < 354100) Then
                mdl_startUP.WriteLog("xbrl-mca 2 users 2015-16")
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 1, 1100)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 351500 And Val(txt_CdKey1.Text) < 352400) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, IIf(Val(txt_NoOfUser.Text) = 5, 1, Val(txt_NoOfUser.Text) * 3), IIf(Val(txt_NoOfUser.Text) = 5, 1100, 39 * Val(txt_NoOfUser.Text)))
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 350200 And Val(txt_CdKey1.Text) < 351500) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 1, 1100)
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 640001 And Val(txt_CdKey1.Text) < 650001) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, IIf(Val(txt_NoOfUser.Text) = 5, 1, Val(txt_NoOfUser.Text) * 3), IIf(Val(txt_NoOfUser.Text) = 5, 1100, 39 * Val(txt_NoOfUser.Text)))
                getHScramble(cdkey1, cdkey2, cdkey3)
            ElseIf (Val(txt_CdKey1.Text) >= 625001 And Val(txt_CdKey1.Text) < 630001) Then
                mdl_startUP.CDId = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text
                cdkey1 = mdl_startUP.getScramblekey(txt_CdKey1.Text, 2, 6585)
                cdkey2 = mdl_startUP.getScramblekey(txt_CdKey2.Text, 5, 4388)
                cdkey3 = mdl_startUP.getScramblekey(txt_CdKey3.Text, 1, 1100)
                getHScramble(cdkey1, cdkey2, cdkey3)
            Else
                MsgBox("Invalid CDkey")
                txt_CdKey1.Focus()
            End If
        Catch ex As Exception
            mdl_startUP.WriteLog("ERROR IN CLICK : " & ex.Message)
        End Try
    End Sub


    Private Sub Frm_Registration_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancels every close attempt, such as the title-bar button, while the 2011 settings check
        ' fails. The Cancel button's End stops the process without raising this event, so the user
        ' can still leave that way.
        If mdl_startUP.CheckSettingsMU2011(mdl_startUP.GetActKey2011()) = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Frm_Registration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Forces upper case on the activation boxes, in addition to the ToUpper in their
        ' TextChanged handlers, so typed keys can match the generated ones.
        txt_ActKey1.StringFormat = WebString.StringCase.UpperCase
        txt_ActKey2.StringFormat = WebString.StringCase.UpperCase
        txt_ActKey3.StringFormat = WebString.StringCase.UpperCase
        ' Prefills the registration ID that getHScramble later pads and slices. Typing a different
        ' ID changes the expected activation parts.
        txt_RegKey.Text = mdl_startUP.GetRegistrationId()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        End
    End Sub

    Private Sub txt_CdKey1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CdKey1.TextChanged
        ' Shows the user-count label and box only for the multi-user spans tested in btn_ok_Click.
        ' Whatever the box holds is ignored for other keys.
        If (Val(txt_CdKey1.Text) >= 776750 And Val(txt_CdKey1.Text) < 778001) Or (Val(txt_CdKey1.Text) >= 782550 And Val(txt_CdKey1.Text) < 784001) Or (Val(txt_CdKey1.Text) >= 788550 And Val(txt_CdKey1.Text) < 790001) Or (Val(txt_CdKey1.Text) >= 780805 And Val(txt_CdKey1.Text) < 782001) Or (Val(txt_CdKey1.Text) >= 351500 And Val(txt_CdKey1.Text) < 352400) Or (Val(txt_CdKey1.Text) >= 640001 And Val(txt_CdKey1.Text) < 650001) Then
            Label4.Visible = True
            Label6.Visible = True
            txt_NoOfUser.Visible = True

        Else
            Label4.Visible = False
            Label6.Visible = False
            txt_NoOfUser.Visible = False
        End If
        ' Moves focus to the next box only at exactly 6 characters. A 5-character first part needs
        ' a manual move.
        If txt_CdKey1.Text.Length = 6 Then
            txt_CdKey2.Focus()
        End If
    End Sub

    Private Sub txt_CdKey2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CdKey2.TextChanged
        If txt_CdKey2.Text.Length = 6 Then
            txt_CdKey3.Focus()
        End If
    End Sub

    Private Sub txt_ActKey1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ActKey1.TextChanged
        ' Assigning Text moves the caret to the start, so its position is saved and restored.
        ' Otherwise typing in the middle of the key would jump the caret.
        If txt_ActKey1.SelectionStart <> -1 Then
            Dim Pos As Integer = txt_ActKey1.SelectionStart
            txt_ActKey1.Text = txt_ActKey1.Text.ToUpper()
            txt_ActKey1.SelectionStart = Pos
        End If
        ' The activation part length is expected to match the first CD-key part: 5 characters for
        ' a 5-character key and 6 for a 6-character one. Focus moves on at that length.
        If txt_CdKey1.Text.Length = 5 Then
            If txt_ActKey1.Text.Length = 5 Then
                txt_ActKey2.Focus()
            End If
        ElseIf txt_CdKey1.Text.Length = 6 Then
            If txt_ActKey1.Text.Length = 6 Then
                txt_ActKey2.Focus()
            End If
        End If
    End Sub

    Private Sub txt_ActKey2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ActKey2.TextChanged
        If txt_ActKey2.SelectionStart <> -1 Then
            Dim Pos As Integer = txt_ActKey2.SelectionStart
            txt_ActKey2.Text = txt_ActKey2.Text.ToUpper()
            txt_ActKey2.SelectionStart = Pos
        End If
        If txt_CdKey1.Text.Length = 5 Then
            If txt_ActKey2.Text.Length = 5 Then
                txt_ActKey3.Focus()
            End If
        ElseIf txt_CdKey1.Text.Length = 6 Then
            If txt_ActKey2.Text.Length = 6 Then
                txt_ActKey3.Focus()
            End If
        End If
    End Sub

    Private Sub txt_ActKey3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ActKey3.TextChanged
        ' The last activation box only upper-cases its text and moves focus nowhere.
        If txt_ActKey3.SelectionStart <> -1 Then
            Dim Pos As Integer = txt_ActKey3.SelectionStart
            txt_ActKey3.Text = txt_ActKey3.Text.ToUpper()
            txt_ActKey3.SelectionStart = Pos
        End If
    End Sub

    ''' <summary>
    ''' Only runs when mdl_startUP reports an internet connection. It shows a wait form and finds a
    ''' local product key. If the key has 5 or more characters, it loads the web service's XML reply
    ''' into doc, and Registered then closes the wait form and displays the result. A shorter key
    ''' leaves doc empty. If getProductUsed finds nothing, it returns Nothing, the Length test
    ''' throws, and the Catch only closes the wait form without a message.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If mdl_startUP.IsInternetAvailable() Then
            Dim frm As New Frm_Wait()
            Try
                frm.Show()
                frm.Refresh()
                ' DoEvents lets the wait form and this form repaint before the web call blocks the
                ' UI thread.
                Application.DoEvents()
                Me.Refresh()
                Application.DoEvents()
                Dim doc As New XmlDocument()
                Dim xs As New XBRLServer.com.lansavia.www.Service1
                Dim ProductDetail As String = getProductUsed()
                If ProductDetail.Length >= 5 Then
                    doc.LoadXml(xs.getClient(ProductDetail, "YOUR_CLIENT_KEY"))
                End If
                Registered(doc)

            Catch ex As Exception
                frm.Close()
            End Try
        Else
            MsgBox("Internet Connection is not available.", MsgBoxStyle.Information, "WEB-e-TAX")
        End If
    End Sub
    ''' <summary>
    ''' Shows the client details the web service holds for the product found on this machine, after
    ''' closing the wait form that LinkLabel1_LinkClicked opened.
    ''' </summary>
    Private Sub Registered(ByVal doc As XmlDocument)
        ' The open forms are copied into a list first, because closing a form removes it from
        ' Application.OpenForms during the loop.
        For Each frm As Frm_Wait In Application.OpenForms.OfType(Of Frm_Wait)().ToList()
            frm.Close()
        Next
        ' DocumentElement is Nothing when no XML was loaded, for example when the product key had
        ' fewer than 5 characters.
        If doc.DocumentElement Is Nothing Then
            MsgBox("No registration details found for this computer.", MsgBoxStyle.Information, "WEB-e-TAX")
        Else
            Dim details As String = ""
            ' Builds one "name : text" line for each direct child element, so nested elements are
            ' shown as their combined inner text.
            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                details = details & node.Name & " : " & node.InnerText & vbCrLf
            Next
            MsgBox(details, MsgBoxStyle.Information, "WEB-e-TAX")
        End If
    End Sub
    ''' <summary>
    ''' Tries six ini readers in a fixed order and returns the first trimmed result with at least 5
    ''' characters. If none has 5 or more, the function returns Nothing.
    ''' </summary>
    Private Function getProductUsed() As String


        Dim strCdKey As String
        strCdKey = TDS20089()
        strCdKey = strCdKey.Trim
        If strCdKey.Length >= 5 Then
            Return strCdKey
        Else
            strCdKey = TDS20078()
            strCdKey = strCdKey.Trim
            If strCdKey.Length >= 5 Then
                Return strCdKey
            Else
                strCdKey = TDS20067()
                strCdKey = strCdKey.Trim

                If strCdKey.Length >= 5 Then
                    Return strCdKey
                Else
                    strCdKey = ETAX20089()
                    strCdKey = strCdKey.Trim
                    If strCdKey.Length >= 5 Then
                        Return strCdKey
                    Else
                        strCdKey = ETAX20078()
                        strCdKey = strCdKey.Trim
                        If strCdKey.Length >= 5 Then
                            Return strCdKey
                        Else
                            strCdKey = ETAX20067()
                            strCdKey = strCdKey.Trim
                            If strCdKey.Length >= 5 Then
                                Return strCdKey
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads the first line of an ini file in the Windows system folder and returns the text before
    ''' its first '-'. Example: "12345-67890-ABCDE" gives "12345". A missing file gives "". An empty
    ''' file makes ReadLine return Nothing, and the resulting exception is swallowed, so it also
    ''' gives "".
    ''' </summary>
    Private Function TDS20089() As String
        Dim CdKey As String = ""
        Dim sysFolderPath As String = ""
        sysFolderPath = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

        If (File.Exists(sysFolderPath + "\regGQSettingsBS.ini") = True) Then
            Try
                Dim FileReader As New IO.StreamReader(sysFolderPath + "\regGQSettingsBS.ini")
                Dim strData As String
                strData = FileReader.ReadLine()
                Dim strSplitData() As String
                strSplitData = strData.Split("-")
                CdKey = strSplitData(0)
            Catch ex As Exception

            End Try

        End If
        Return CdKey
    End Function

    Private Sub btn_getactivation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_getactivation.Click
        Try
            ' All three CD-key parts must be non-empty before the web service is called. Their
            ' lengths are not checked here.
            If txt_CdKey1.Text.Length = 0 Or txt_CdKey2.Text.Length = 0 Or txt_CdKey3.Text.Length = 0 Then
                MessageBox.Show("Please Fill Cd Key", "Blank Cd Key")
                txt_CdKey1.Focus()
                Exit Sub
            End If
            Dim actKey As String = ""
            Dim Hkey As String = ""
            Dim CdKey As String = txt_CdKey1.Text + "-" + txt_CdKey2.Text + "-" + txt_CdKey3.Text

            Dim xs As New XBRLServer.com.lansavia.www.Service1
            Dim auth As New XBRLServer.com.lansavia.www.AuthHeader
            auth.UserName = "YOUR_SERVICE_USER"
            auth.Password = "YOUR_SERVICE_PASSWORD"
            ' The authentication header must be attached before getManNew, because it travels with
            ' the service call.
            xs.AuthHeaderValue = auth
            ' The reply's rlai field holds the activation key as "part-part-part". It is split
            ' into the three boxes below.
            Dim vb As XBRLServer.com.lansavia.www.todo = xs.getManNew(CdKey)
            actKey = vb.rlai
            Hkey = vb.rlri

            If actKey.Trim.Length > 0 Then

                ' A reply with fewer than three '-' separated parts makes pass(1) or pass(2)
                ' throw. The Catch then shows the exception message instead of filling the boxes.
                Dim pass() As String = actKey.Split("-")
                txt_ActKey1.Text = pass(0)
                txt_ActKey2.Text = pass(1)
                txt_ActKey3.Text = pass(2)
                btn_ok.Focus()

            Else
                ' An empty activation key from the service clears any earlier parts, so a stale
                ' key cannot be submitted with a different CD key.
                txt_ActKey1.Text = ""
                txt_ActKey2.Text = ""
                txt_ActKey3.Text = ""
                txt_CdKey1.Focus()

                MessageBox.Show("Invalid Cd-Key detail.", "WEB-XBRL")

            End If
        Catch ex As Exception
            MessageBox.Show("Error : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as TDS20089, reading regGQSettingsA.ini. It is the second source that
    ''' getProductUsed tries.
    ''' </summary>
    Private Function TDS20078() As String
        Dim CdKey As String = ""
        Dim sysFolderPath As String = ""
        sysFolderPath = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

        If (File.Exists(sysFolderPath + "\regGQSettingsA.ini") = True) Then
            Try
                Dim FileReader As New IO.StreamReader(sysFolderPath + "\regGQSettingsA.ini")
                Dim strData As String
                strData = FileReader.ReadLine()
                Dim strSplitData() As String
                strSplitData = strData.Split("-")
                CdKey = strSplitData(0)
            Catch ex As Exception

            End Try

        End If
        Return CdKey
    End Function

    ''' <summary>
    ''' Same pattern, reading regGQSettingsR.ini. It is the third source tried.
    ''' </summary>
    Private Function TDS20067() As String
        Dim CdKey As String = ""
        Dim sysFolderPath As String = ""
        sysFolderPath = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

        If (File.Exists(sysFolderPath + "\regGQSettingsR.ini") = True) Then
            Try
                Dim FileReader As New IO.StreamReader(sysFolderPath + "\regGQSettingsR.ini")
                Dim strData As String
                strData = FileReader.ReadLine()
                Dim strSplitData() As String
                strSplitData = strData.Split("-")
                CdKey = strSplitData(0)
            Catch ex As Exception

            End Try

        End If
        Return CdKey
    End Function
    ''' <summary>
    ''' Same pattern, reading ITRSetings.ini. It is the last source getProductUsed tries.
    ''' </summary>
    Private Function ETAX20067() As String
        Dim CdKey As String = ""
        Dim sysFolderPath As String = ""
        sysFolderPath = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

        If (File.Exists(sysFolderPath + "\ITRSetings.ini") = True) Then
            Try
                Dim FileReader As New IO.StreamReader(sysFolderPath + "\ITRSetings.ini")
                Dim strData As String
                strData = FileReader.ReadLine()
                Dim strSplitData() As String
                strSplitData = strData.Split("-")
                CdKey = strSplitData(0)
            Catch ex As Exception

            End Try

        End If
        Return CdKey
    End Function
    ''' <summary>
    ''' Same pattern, reading "ITRSetings 2007MU.ini", with a space in the name. It is the fifth
    ''' source tried.
    ''' </summary>
    Private Function ETAX20078() As String
        Dim CdKey As String = ""
        Dim sysFolderPath As String = ""
        sysFolderPath = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

        If (File.Exists(sysFolderPath + "\ITRSetings 2007MU.ini") = True) Then
            Try
                Dim FileReader As New IO.StreamReader(sysFolderPath + "\ITRSetings 2007MU.ini")
                Dim strData As String
                strData = FileReader.ReadLine()
                Dim strSplitData() As String
                strSplitData = strData.Split("-")
                CdKey = strSplitData(0)
            Catch ex As Exception

            End Try

        End If
        Return CdKey
    End Function
    ''' <summary>
    ''' Same first-line, before-first-dash read as the others. This one closes the reader on both
    ''' the success and the error path. It is the fourth source that getProductUsed tries.
    ''' </summary>
    Private Function ETAX20089() As String
        Dim CdKey As String = ""
        Dim sysFolderPath As String = ""
        sysFolderPath = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

        If (File.Exists(sysFolderPath + "\ITRSetings 2008MU.ini") = True) Then
            Dim FileReader As New IO.StreamReader(sysFolderPath + "\ITRSetings 2008MU.ini")
            Try
                Dim strData As String
                strData = FileReader.ReadLine()
                Dim strSplitData() As String
                strSplitData = strData.Split("-")
                CdKey = strSplitData(0)
                FileReader.Close()
                FileReader = Nothing
            Catch ex As Exception
                FileReader.Close()
                FileReader = Nothing
            End Try
        End If

        Return CdKey
    End Function

    Private Sub txt_CdKey3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CdKey3.TextChanged
        ' At 6 characters the third CD-key part hands focus to the first activation box,
        ' completing the tab-free entry chain.
        If txt_CdKey3.Text.Length = 6 Then
            txt_ActKey1.Focus()
        End If
    End Sub
End Class
