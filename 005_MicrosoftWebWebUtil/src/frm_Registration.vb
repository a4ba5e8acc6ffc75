' Registration form that checks a CD key and activation key against a registration ID shown on
' load, then records the result. btn_OK_Click picks scramble parameters from the numeric range of
' the first CD key part and passes the three scrambled parts to getHScramble. getHScramble derives
' three expected activation parts from the padded registration ID and compares them with what the
' user typed. On a match it sets chk_BoolOK and the global register flag, writes the settings file
' and closes the form. Closing without a match, while mdlotype is 0, ends the processes named in
' FormClosing; btn_getActKey_Click can fill the activation fields from a web service instead.
Imports Express
Public Class frm_Registration
    Dim fso As New Scripting.FileSystemObject()
    ''' <summary>
    ''' strRegNo1-3 hold the scrambled 5-character chunks of the registration ID after getHScramble
    ''' runs; SaveSettings writes them, so it must run only after getHScramble.
    ''' </summary>
    Private strRegNo1 As String, strRegNo2 As String, strRegNo3 As String, RegKey1 As String, RegKey2 As String
    ''' <summary>
    ''' chk_BoolOK is the single flag FormClosing reads: True means the form is closing after a
    ''' successful match or a demo choice, so other processes are left running.
    ''' </summary>
    Private RegKey3 As String, ActKey1 As String, ActKey2 As String, ActKey3 As String, chk_BoolOK As Boolean = False
    ''' <summary>
    ''' Set only through SendOption; while it stays 0, closing without success ends the processes
    ''' named in FormClosing.
    ''' </summary>
    Private mdlotype As Integer = 0
    
    Declare Function GetHardDiskId Lib "HDisk.dll" () As Long

    ''' <summary>
    ''' Must be called before the form closes to take effect; any nonzero openType turns off the
    ''' process termination in FormClosing.
    ''' </summary>
    Public Sub SendOption(ByVal openType As Integer)
        mdlotype = openType
    End Sub

    ''' <summary>
    ''' Runs on every close, including the Close calls from getHScramble, btn_Close_Click and
    ''' Button1_Click, which is why those set chk_BoolOK first when the close should be harmless.
    ''' </summary>
    Private Sub frm_Registration_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mdlotype = 0 Then
            If chk_BoolOK = False Then
                Try
                    Dim prs As Process
                    Dim Procss() As Process
                    Procss = Process.GetProcessesByName("BSXBRL")
                    For Each prs In Procss
                        ' CloseMainWindow only asks the process to exit, and HasExited is checked
                        ' straight away with no wait, so a process that has not finished by then
                        ' is killed. Any exception is swallowed, so closing never fails here.
                        prs.CloseMainWindow()
                        If prs.HasExited = False Then
                            prs.Kill()
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Reset before each attempt, so a failed check leaves the form in the state that triggers
        ' process termination on close.
        chk_BoolOK = False
        ' Uses Or, not OrElse, so all three lengths are evaluated; any single empty part is enough
        ' to stop here.
        If txt_CDKey1.Text.Length = 0 Or txt_CDKey2.Text.Length = 0 Or txt_CDKey3.Text.Length = 0 Then
            tt.ShowToolTip(txt_CDKey1, "Blank Cd Key", "Please Fill Cd Key", 2000, ToolTipIcon.Info)
            txt_CDKey1.Focus()
            Exit Sub
        ElseIf txt_ACT1.Text.Length = 0 Or txt_ACT2.Text.Length = 0 Or txt_ACT3.Text.Length = 0 Then
            tt.ShowToolTip(txt_ACT1, "Blank Activation Key", "Please Fill Activation Key", 2000, ToolTipIcon.Info)
            txt_ACT1.Focus()
            Exit Sub
        Else
            ' Val reads the leading digits, so non-numeric input gives 0, matches no range, and
            ' the click does nothing with no message. Branches are tested in order, and each picks
            ' one fixed pair of numbers per key part. For example, 770500 falls in 766001–774000
            ' and uses (53,1210), (66,2298) and (24,1765). Only the first part decides the branch;
            ' parts two and three are scrambled whatever they hold.
            If Val(txt_CDKey1.Text) >= 760001 And Val(txt_CDKey1.Text) < 765001 Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 97, 4759)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 57, 8345)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 73, 8435)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 766001 And Val(txt_CDKey1.Text) <= 774000) Or (Val(txt_CDKey1.Text) >= 366801 And Val(txt_CDKey1.Text) <= 368000) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 53, 1210)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 66, 2298)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 24, 1765)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 778001 And Val(txt_CDKey1.Text) <= 780000) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 85, 8865)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 35, 2760)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 62, 4837)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 784001 And Val(txt_CDKey1.Text) <= 786000) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 14, 1104)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 29, 3805)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 42, 6653)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 782930 And Val(txt_CDKey1.Text) <= 784000) Or (Val(txt_CDKey1.Text) >= 369001 And Val(txt_CDKey1.Text) <= 370000) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 14, 1104)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 29, 3805)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 42, 6653)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 788820 And Val(txt_CDKey1.Text) <= 790000) Or (Val(txt_CDKey1.Text) >= 368001 And Val(txt_CDKey1.Text) <= 369000) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 14, 1104)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 29, 3805)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 42, 6653)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 352400 And Val(txt_CDKey1.Text) < 353200) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 14, 1104)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 29, 3805)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 42, 6653)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 354100 And Val(txt_CDKey1.Text) < 355000) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 14, 1104)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 29, 3805)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 42, 6653)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 350051 And Val(txt_CDKey1.Text) < 350200) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 53, 1210)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 66, 2298)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 24, 1765)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 620001 And Val(txt_CDKey1.Text) < 625001) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 14, 1104)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 29, 3805)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 42, 6653)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 630001 And Val(txt_CDKey1.Text) < 640001) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 14, 1104)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 29, 3805)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 42, 6653)
                Call getHScramble(_Key1, _Key2, _Key3)
            ElseIf (Val(txt_CDKey1.Text) >= 604001 And Val(txt_CDKey1.Text) < 620001) Then
                Dim _Key1 As String = getScramblekey(txt_CDKey1.Text, 53, 1210)
                Dim _Key2 As String = getScramblekey(txt_CDKey2.Text, 66, 2298)
                Dim _Key3 As String = getScramblekey(txt_CDKey3.Text, 24, 1765)
                Call getHScramble(_Key1, _Key2, _Key3)
            End If
        End If
    End Sub

    'Matches the hard scrambled keys.
    Function getHScramble(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String)
        Dim RegId As String
        ' The ID is forced to exactly 16 characters, and chunks at positions 1–5, 6–10 and 11–15
        ' are taken, so the 16th character never affects the keys.
        RegId = makeString16Charlong(txt_RegID.Text)
        strRegNo1 = Mid(RegId, 1, 5)
        strRegNo2 = Mid(RegId, 6, 5)
        strRegNo3 = Mid(RegId, 11, 5)
        strRegNo1 = getScramblekey(strRegNo1, 7, 0)
        strRegNo2 = getScramblekey(strRegNo2, 7, 0)
        strRegNo3 = getScramblekey(strRegNo3, 7, 0)
        RegKey1 = strRegNo1
        RegKey2 = strRegNo2
        RegKey3 = strRegNo3
        Dim ActKey1 As String = generatingKey(strRegNo1, scdKey1)
        Dim ActKey2 As String = generatingKey(strRegNo2, scdKey2)
        Dim ActKey3 As String = generatingKey(strRegNo3, scdKey3)
        ' The locals shadow the fields of the same name, so Me. is needed to store the results on
        ' the form.
        Me.ActKey1 = ActKey1
        Me.ActKey2 = ActKey2
        Me.ActKey3 = ActKey3
        ' If any generated part is empty, nothing happens at all: no message, no flag change.
        If ActKey1 <> "" And ActKey2 <> "" And ActKey3 <> "" Then
            ' Comparison is exact and ordinal; txt_ACT1 and txt_ACT2 are uppercased as typed, but
            ' txt_ACT3 has no such handler.
            If ActKey1 = txt_ACT1.Text And ActKey2 = txt_ACT2.Text And ActKey3 = txt_ACT3.Text Then
                ' chk_BoolOK must be True before Me.Close, or FormClosing would end the named
                ' processes. SaveSettings must also run before Close, while the text boxes still
                ' hold the entered keys.
                chk_BoolOK = True
                GlobalVar.boolRegister = True
                Call SaveSettings()
                Me.Close()
            Else
                MsgBox("Please Check Registration Information", MsgBoxStyle.Information)
                txt_ACT1.Focus()
            End If
        End If
    End Function

    'Matches Active key.
    Function getHScramble_Service(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String)
        Dim RegId As String
        RegId = makeString16Charlong(txt_RegID.Text)
        strRegNo1 = Mid(RegId, 1, 5)
        strRegNo2 = Mid(RegId, 6, 5)
        strRegNo3 = Mid(RegId, 11, 5)
        strRegNo1 = getScramblekey(strRegNo1, 7, 0)
        strRegNo2 = getScramblekey(strRegNo2, 7, 0)
        strRegNo3 = getScramblekey(strRegNo3, 7, 0)
        RegKey1 = strRegNo1
        RegKey2 = strRegNo2
        RegKey3 = strRegNo3
        Dim ActKey1 As String = generatingKey(strRegNo1, scdKey1)
        Dim ActKey2 As String = generatingKey(strRegNo2, scdKey2)
        Dim ActKey3 As String = generatingKey(strRegNo3, scdKey3)
        Me.ActKey1 = ActKey1
        Me.ActKey2 = ActKey2
        Me.ActKey3 = ActKey3
        If ActKey1 <> "" And ActKey2 <> "" And ActKey3 <> "" Then
            If ActKey1 = txt_ACT1.Text And ActKey2 = txt_ACT2.Text And ActKey3 = txt_ACT3.Text Then
                btn_OK.Focus()
                Return True
            Else
                Return False
            End If
        End If
    End Function

    'Save Settings.
    Private Sub SaveSettings()
        Dim fsoobj As New Scripting.FileSystemObject()
        Dim outputfile As Scripting.TextStream
        ' The Settings folder under the startup path must already exist. CreateTextFile with True
        ' overwrites any earlier file, and any error propagates to the caller.
        Dim strPath As String = Application.StartupPath & "\Settings\WXBRL.ini"
        outputfile = fsoobj.CreateTextFile(strPath, True)
        ' Three lines are written in a fixed order, CD key, scrambled registration chunks, then
        ' activation key, each as three parts joined by hyphens.
        outputfile.WriteLine(Me.txt_CDKey1.Text & "-" & Me.txt_CDKey2.Text & "-" & Me.txt_CDKey3.Text)
        outputfile.WriteLine(strRegNo1 & "-" & strRegNo2 & "-" & strRegNo3)
        outputfile.WriteLine(Me.txt_ACT1.Text & "-" & Me.txt_ACT2.Text & "-" & Me.txt_ACT3.Text)
        outputfile.Close()
        outputfile = Nothing
    End Sub

    'Makes 16 Char string long.
    Public Function makeString16Charlong(ByVal strValue1 As String) As String
        Dim strRetrunString As String
        Dim Stringtext As String = "3713043789101130"
        ' Short input is right-padded from the start of the fixed pad, so a 3-character ID gets
        ' the pad's first 13 characters. An empty ID becomes the pad itself, and input of 16 or
        ' more characters is cut to its first 16.
        If Len(strValue1) < 16 Then
            strRetrunString = strValue1 + Microsoft.VisualBasic.Left(Stringtext, 16 - Len(strValue1))
            makeString16Charlong = strRetrunString
        Else
            strRetrunString = Microsoft.VisualBasic.Left(strValue1, 16)
            makeString16Charlong = strRetrunString
        End If
    End Function

    'Form Load.
    Private Sub frm_Registration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txt_RegID.Text = GetRegistrationId()
    End Sub

    'Converts string to a number.
    Function fnTextToNumber(ByVal strText As String) As String
        Dim intI As Integer, strnumber1 As String
        Dim strReturnText As String
        ' The text is padded or cut to 16 characters first, then each character is replaced by
        ' getNumber's value. Letters J–Z give two digits, so the result is 16 to 32 digits long;
        ' for example, "A" adds "1" and "J" adds "10".
        strText = makeString16Charlong(strText)
        strnumber1 = ""
        For intI = 1 To Len(strText)
            strnumber1 = strnumber1 + CStr(getNumber(Mid(strText, intI, 1)))
        Next intI
        strReturnText = strnumber1
        fnTextToNumber = strReturnText
    End Function

    'Returns Number against a specific character.
    Function getNumber(ByVal strChr As String) As Integer
        Dim retValue As String
        retValue = strChr
        Select Case retValue
            Case "A"
                Return 1
            Case "B"
                Return 2
            Case "C"
                Return 3
            Case "D"
                Return 4
            Case "E"
                Return 5
            Case "F"
                Return 6
            Case "G"
                Return 7
            Case "H"
                Return 8
            Case "I"
                Return 9
            Case "J"
                Return 10
            Case "K"
                Return 11
            Case "L"
                Return 12
            Case "M"
                Return 13
            Case "N"
                Return 14
            Case "O"
                Return 15
            Case "P"
                Return 16
            Case "Q"
                Return 17
            Case "R"
                Return 18
            Case "S"
                Return 19
            Case "T"
                Return 20
            Case "U"
                Return 21
            Case "V"
                Return 22
            Case "W"
                Return 23
            Case "X"
                Return 24
            Case "Y"
                Return 25
            Case "Z"
                Return 26
            Case Else
                If IsNumeric(strChr) Then
                    Return CInt(Val(strChr))
                Else
                    Return 0
                End If
        End Select
    End Function

    'Close Form.
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
        ' Close raises FormClosing first, so process termination still applies here when no
        ' registration succeeded.
        Me.Dispose()
    End Sub

    'Getting Activation Key.
    Private Sub btn_getActKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_getActKey.Click
        Try
            ' Only the CD key is needed here; the activation fields are what this handler fills
            ' in.
            If txt_CDKey1.Text.Length = 0 Or txt_CDKey2.Text.Length = 0 Or txt_CDKey3.Text.Length = 0 Then
                tt.ShowToolTip(txt_CDKey1, "Blank Cd Key", "Please Fill Cd Key", 2000, ToolTipIcon.Info)
                txt_CDKey1.Focus()
                Exit Sub
            End If
            Dim StrCDKey As String = "", strKeyname As String = txt_CDKey1.Text + "-" + txt_CDKey2.Text + "-" + txt_CDKey3.Text
            Dim wsObj As New com.lansavia.www.Service1()
            Dim wsHear As New com.lansavia.www.AuthHeader()
            wsHear.UserName = "YOUR_SERVICE_USERNAME"
            wsHear.Password = "YOUR_SERVICE_PASSWORD"
            wsObj.AuthHeaderValue = wsHear
            ' The service is sent the CD key as "part1-part2-part3", and rlai carries the
            ' activation key in the same hyphenated form.
            Dim _retVal As com.lansavia.www.todo = wsObj.getManNew(strKeyname)
            StrCDKey = _retVal.rlai
            Dim strErrs As String = _retVal.rlri
            If StrCDKey.Trim.Length > 0 Then
                ' At least three hyphen-separated parts are expected. Fewer, or a null rlai,
                ' throws; the Catch below then reports it as an error message, not as an invalid
                ' key.
                Dim ArrList() As String = StrCDKey.Split("-"c)
                txt_ACT1.Text = ArrList(0)
                txt_ACT2.Text = ArrList(1)
                txt_ACT3.Text = ArrList(2)
                btn_OK.Focus()
            Else
                ' A blank reply clears all three activation fields, so a stale key cannot be
                ' submitted with OK.
                txt_ACT1.Text = ""
                txt_ACT2.Text = ""
                txt_ACT3.Text = ""
                txt_CDKey1.Focus()
                MessageBox.Show("Invalid Cd-Key detail.", "WEB-XBRL")
            End If
        Catch ex As Exception
            MessageBox.Show("Error : " & ex.Message)
        End Try
    End Sub


    Private Sub txt_CDKey1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CDKey1.TextChanged
        ' Auto-advances focus at 6 characters. This part is not uppercased because btn_OK_Click
        ' reads it as a number.
        If (txt_CDKey1.Text.Length = 6) Then
            txt_CDKey2.Focus()
        End If
    End Sub

    Private Sub txt_CDKey2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CDKey2.TextChanged
        ' Reassigning Text inside its own TextChanged handler uppercases as the user types. At 6
        ' characters, focus moves to the third part, which has no handler of its own.
        txt_CDKey2.Text = StrConv(txt_CDKey2.Text, VbStrConv.Uppercase)
        If (txt_CDKey2.Text.Length = 6) Then
            txt_CDKey3.Focus()
        End If
    End Sub

    Private Sub txt_ACT1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ACT1.TextChanged
        txt_ACT1.Text = StrConv(txt_ACT1.Text, VbStrConv.Uppercase)
        If (txt_ACT1.Text.Length = 6) Then
            txt_ACT2.Focus()
        End If
    End Sub

    Private Sub txt_ACT2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ACT2.TextChanged
        txt_ACT2.Text = StrConv(txt_ACT2.Text, VbStrConv.Uppercase)
        If (txt_ACT2.Text.Length = 6) Then
            txt_ACT3.Focus()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Demo mode also sets chk_BoolOK, so the close that follows does not end the named
        ' processes, even though no key was checked or saved.
        GlobalVar.ChkDemo = True
        chk_BoolOK = True
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
    End Sub
End Class
