Imports App

Namespace Microsoft.Web.WebUtil
Public Class frm_Registration

    Dim fso As New Scripting.FileSystemObject
    Public Declare Function GetHardDiskId Lib "HDisk.dll" () As Long  '取硬碟序號
    Dim number16hy1 As String
    Dim number16hy2 As String
    Dim number16hy3 As String
    Dim strEvlis As String
    Dim strEvlis1 As String
    Dim strEvlis2 As String
    Dim StrActulis As String
    Dim StrActulis1 As String
    Dim StrActulis2 As String
    Dim autoClose As Boolean
    Dim openwebosType As Integer

    Sub New()
        autoClose = Common.ExpToBoolean(GetConfigValue("註冊器自動關閉"))
        openwebosType = CInt(GetConfigValue("開啟攔截類別"))
        InitializeComponent()
    End Sub

    ''' <summary>A value from the program's appSettings; Nothing (read as 0 / False) when it is not set.</summary>
    Private Function GetConfigValue(ByVal key As String) As String
        Return System.Configuration.ConfigurationManager.AppSettings(key)
    End Function

    Public Sub SendOption(ByVal openType As Integer)
        openwebosType = openType
    End Sub

    Private Sub frm_Registration_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If openwebosType = 0 Then
            If autoClose = False Then
                Try
                    Dim processes() As Process = System.Diagnostics.Process.GetProcessesByName("chrome")
                    Dim Myprocess As Process
                    For Each Myprocess In processes
                        Myprocess.CloseMainWindow()
                        If Myprocess.HasExited Then

                        Else
                            Myprocess.Kill()
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub frm_Registration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txt_RegID.Text = HardwareProbe.GetHardwareId()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        autoClose = False
        Dim scdKey1, scdKey2, scdKey3 As String
        If Len(txt_CDKey1.Text) = 0 Or Len(txt_CDKey2.Text) = 0 Or Len(txt_CDKey3.Text) = 0 Then
            HardwareProbe.ToolTip.ShowToolTip(txt_CDKey1, "檢查", "註冊金鑰不得為空白!!", 3000, ToolTipIcon.Warning)
            txt_CDKey1.Focus()
        ElseIf Len(txt_ACT1.Text) = 0 Or Len(txt_ACT2.Text) = 0 Or Len(txt_ACT3.Text) = 0 Then
            HardwareProbe.ToolTip.ShowToolTip(txt_ACT1, "檢查", "啟用碼不得為空白!!", 3000, ToolTipIcon.Warning)
            txt_ACT1.Focus()
        ElseIf Val(txt_CDKey1.Text) >= 0 And Val(txt_CDKey1.Text) < 2 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 12 And Val(txt_CDKey1.Text) <= 13 Or Val(txt_CDKey1.Text) >= 14 And Val(txt_CDKey1.Text) <= 15 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 9 And Val(txt_CDKey1.Text) <= 12 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 7 And Val(txt_CDKey1.Text) <= 8 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 5 And Val(txt_CDKey1.Text) <= 6 Or Val(txt_CDKey1.Text) >= 3 And Val(txt_CDKey1.Text) <= 4 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 7 And Val(txt_CDKey1.Text) <= 8 Or Val(txt_CDKey1.Text) >= 3 And Val(txt_CDKey1.Text) <= 4 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 9 And Val(txt_CDKey1.Text) < 11 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 7 And Val(txt_CDKey1.Text) < 9 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 10 And Val(txt_CDKey1.Text) < 11 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 12 And Val(txt_CDKey1.Text) < 13 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 14 And Val(txt_CDKey1.Text) < 15 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        ElseIf Val(txt_CDKey1.Text) >= 5 And Val(txt_CDKey1.Text) < 6 Then
            scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
            scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
            scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
            Dim t = getHScramble(scdKey1, scdKey2, scdKey3)
        End If
    End Sub


    Public Function getHScramble(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String) As Object

        Dim number16hy As String
        number16hy = makeString16Charlong(txt_RegID.Text)
        number16hy1 = Mid(number16hy, 1, 4)
        number16hy2 = Mid(number16hy, 5, 4)
        number16hy3 = Mid(number16hy, 9, 4)
        number16hy1 = HardwareProbe.fnMidStr(number16hy1, 0, 4)
        number16hy2 = HardwareProbe.fnMidStr(number16hy2, 0, 4)
        number16hy3 = HardwareProbe.fnMidStr(number16hy3, 0, 4)
        strEvlis = number16hy1
        strEvlis1 = number16hy2
        strEvlis2 = number16hy3

        Dim StrActu, StrActu1, StrActu2 As String
        StrActu = HardwareProbe.fnLeftStr(number16hy1, scdKey1)
        StrActu1 = HardwareProbe.fnLeftStr(number16hy2, scdKey2)
        StrActu2 = HardwareProbe.fnLeftStr(number16hy3, scdKey3)
        StrActulis = StrActu
        StrActulis1 = StrActu1
        StrActulis2 = StrActu2

        If CType(StrActulis, String) <> "" And CType(StrActulis1, String) <> "" And CType(StrActulis2, String) <> "" Then
            If StrActulis = txt_ACT1.Text And StrActulis1 = txt_ACT2.Text And StrActulis2 = txt_ACT3.Text Then
                autoClose = False
                RuntimeSettings.ProbeEnabled = True
                Call setCommentExit() '設定離開備註
                Me.Close()
            Else
                Dim mSave As MsgBoxResult
                mSave = MsgBox("註冊資料有誤請重新確認註冊資料!!", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation)
                txt_ACT1.Focus()
            End If
        End If

    End Function

    Public Function getHScramble_Service(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String) As Object

        Dim number16hy As String
        number16hy = makeString16Charlong(txt_RegID.Text)
        number16hy1 = Mid(number16hy, 1, 4)
        number16hy2 = Mid(number16hy, 5, 4)
        number16hy3 = Mid(number16hy, 9, 4)
        number16hy1 = HardwareProbe.fnMidStr(number16hy1, 0, 4)
        number16hy2 = HardwareProbe.fnMidStr(number16hy2, 0, 4)
        number16hy3 = HardwareProbe.fnMidStr(number16hy3, 0, 4)
        strEvlis = number16hy1
        strEvlis1 = number16hy2
        strEvlis2 = number16hy3

        Dim StrActu, StrActu1, StrActu2 As String
        StrActu = HardwareProbe.fnLeftStr(number16hy1, scdKey1)
        StrActu1 = HardwareProbe.fnLeftStr(number16hy2, scdKey2)
        StrActu2 = HardwareProbe.fnLeftStr(number16hy3, scdKey3)
        StrActulis = StrActu
        StrActulis1 = StrActu1
        StrActulis2 = StrActu2

        If CType(StrActulis, String) <> "" And CType(StrActulis1, String) <> "" And CType(StrActulis2, String) <> "" Then
            If StrActulis = txt_ACT1.Text And StrActulis1 = txt_ACT2.Text And StrActulis2 = txt_ACT3.Text Then
                btn_OK.Focus()
                getHScramble_Service = True
            Else
                getHScramble_Service = False
            End If
        End If
    End Function

    Private Sub setCommentExit()
        Dim fso As New Scripting.FileSystemObject '建立FileSystemObject

        Dim fobresult As Scripting.TextStream
        Dim MyFile As String = Application.StartupPath & "\ActivityData.dat"

        fobresult = fso.CreateTextFile(MyFile, True, False)
        fobresult.WriteLine(txt_CDKey1.Text & "," & txt_CDKey2.Text & "," & txt_CDKey3.Text)
        fobresult.WriteLine(number16hy1 & "," & number16hy2 & "," & number16hy3)
        fobresult.WriteLine(txt_ACT1.Text & "," & txt_ACT2.Text & "," & txt_ACT3.Text)
        fobresult.Close()
        fobresult = Nothing
    End Sub

    Public Function makeString16Charlong(ByVal strValue1 As String) As String  '公式補16位數(數字前面補零，文字後面補零)
        Dim number16 As String
        Dim strMsg As String = "0"
        If Len(strValue1) < 16 Then
            number16 = strValue1 & Strings.Left(strMsg, 16 - Len(strValue1))
        Else
            number16 = Strings.Left(strValue1, 16)
        End If
        makeString16Charlong = number16
    End Function

    Public Function fnTextToNumber(ByVal strText As String) As String  '文字轉數字
        strText = makeString16Charlong(strText)
        Dim str As String = ""
        For i As Integer = 1 To Len(strText)
            str &= getNumber(Mid(strText, i, 1))
        Next
        fnTextToNumber = str
    End Function

    Public Function getNumber(ByVal strChr As String) As Integer  '文字轉數字
        Select Case strChr
            Case "A"
                getNumber = 10
            Case "B"
                getNumber = 11
            Case "C"
                getNumber = 12
            Case "D"
                getNumber = 13
            Case "E"
                getNumber = 14
            Case "F"
                getNumber = 15
            Case "G"
                getNumber = 16
            Case "H"
                getNumber = 17
            Case "J"
                getNumber = 18
            Case "K"
                getNumber = 19
            Case "L"
                getNumber = 20
            Case "M"
                getNumber = 21
            Case "N"
                getNumber = 22
            Case "P"
                getNumber = 23
            Case "Q"
                getNumber = 24
            Case "R"
                getNumber = 25
            Case "S"
                getNumber = 26
            Case "T"
                getNumber = 27
            Case "U"
                getNumber = 28
            Case "V"
                getNumber = 29
            Case "W"
                getNumber = 30
            Case "X"
                getNumber = 31
            Case "Y"
                getNumber = 32
            Case "Z"
                getNumber = 33
            Case "-"
                getNumber = 34
            Case "_"
                getNumber = 35
            Case Else
                If IsNumeric(strChr) Then
                    getNumber = CInt(Val(strChr))
                Else
                    getNumber = 0
                End If
        End Select
    End Function

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btn_getActKey_Click(sender As Object, e As EventArgs) Handles btn_getActKey.Click

        Try
            If Len(txt_CDKey1.Text) = 0 Or Len(txt_CDKey2.Text) = 0 Or Len(txt_CDKey3.Text) = 0 Then
                HardwareProbe.ToolTip.ShowToolTip(txt_CDKey1, "檢查", "註冊金鑰不得為空白!!", 3000, ToolTipIcon.Warning)
                txt_CDKey1.Focus()
            Else
                Dim strSoapPrams1 As String = ""
                Dim strCDKey As String

                strCDKey = txt_CDKey1.Text & "," & txt_CDKey2.Text & "," & txt_CDKey3.Text

                Dim objService As New com.lansavia.www.Service1    '新增 Web Service 動態連結
                Dim objAuthHdr As New com.lansavia.www.AuthHeader  '驗證物件
                objAuthHdr.UserName = "YOUR_SERVICE_USER"
                objAuthHdr.Password = "YOUR_SERVICE_PASSWORD"
                objService.AuthHeaderValue = objAuthHdr

                '////#如果使用者未傳入密碼，則該Browse Method不會執行#\\\\
                Dim outp As com.lansavia.www.todo
                outp = objService.getManNew(strCDKey)          '開始呼叫 end-point 函數
                strSoapPrams1 = outp.ReminderAlert    '填入結果

                Dim reverseSoapPrams As String = outp.ReminderId    '填入結果

                If Len(Trim(strSoapPrams1)) > 0 Then

                    Dim arrs As String() = strSoapPrams1.Split(","c)
                    txt_ACT1.Text = arrs(0)
                    txt_ACT2.Text = arrs(1)
                    txt_ACT3.Text = arrs(2)

                    Dim scdKey1, scdKey2, scdKey3 As String
                    Dim f As Boolean = False

                    If Val(txt_CDKey1.Text) >= 0 And Val(txt_CDKey1.Text) < 2 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 12 And Val(txt_CDKey1.Text) <= 13 Or Val(txt_CDKey1.Text) >= 14 And Val(txt_CDKey1.Text) <= 15 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 9 And Val(txt_CDKey1.Text) <= 12 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 7 And Val(txt_CDKey1.Text) <= 8 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 5 And Val(txt_CDKey1.Text) <= 6 Or Val(txt_CDKey1.Text) >= 3 And Val(txt_CDKey1.Text) <= 4 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 7 And Val(txt_CDKey1.Text) <= 8 Or Val(txt_CDKey1.Text) >= 3 And Val(txt_CDKey1.Text) <= 4 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 9 And Val(txt_CDKey1.Text) < 11 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 7 And Val(txt_CDKey1.Text) < 9 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 10 And Val(txt_CDKey1.Text) < 11 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 12 And Val(txt_CDKey1.Text) < 13 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 14 And Val(txt_CDKey1.Text) < 15 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    ElseIf Val(txt_CDKey1.Text) >= 5 And Val(txt_CDKey1.Text) < 6 Then
                        scdKey1 = HardwareProbe.fnMidStr(txt_CDKey1.Text, 0, 1)
                        scdKey2 = HardwareProbe.fnMidStr(txt_CDKey2.Text, 0, 1)
                        scdKey3 = HardwareProbe.fnMidStr(txt_CDKey3.Text, 0, 1)
                        f = CBool(getHScramble_Service(scdKey1, scdKey2, scdKey3))
                    End If

                    If f = False Then
                        txt_ACT1.Text = ""
                        txt_ACT2.Text = ""
                        txt_ACT3.Text = ""
                        txt_ACT1.Focus()
                        Dim mResult As DialogResult
                        mResult = MessageBox.Show("註冊資料有誤請重新輸入!!", "註冊資訊")
                    End If

                Else
                    Dim mResult As DialogResult
                    mResult = MessageBox.Show("請按開始註冊", "註冊資訊")
                End If
            End If
        Catch ex As Exception
            Dim mSave As DialogResult
            mSave = MessageBox.Show("請按該按鈕重新輸入一次," + vbCrLf + "資料期間有發生錯誤，請重新處理!!" + ex.Message)
        End Try

    End Sub

    Private Sub txt_CDKey1_TextChanged(sender As Object, e As EventArgs) Handles txt_CDKey1.TextChanged
        If Len(txt_CDKey1.Text) = 4 Then
            txt_CDKey2.Focus()
        End If
    End Sub


    Private Sub txt_CDKey2_TextChanged(sender As Object, e As EventArgs) Handles txt_CDKey2.TextChanged
        txt_CDKey2.Text = StrConv(txt_CDKey2.Text, vbUpperCase)
        If Len(txt_CDKey2.Text) = 4 Then
            txt_CDKey3.Focus()
        End If
    End Sub

    Private Sub txt_ACT1_TextChanged(sender As Object, e As EventArgs) Handles txt_ACT1.TextChanged
        txt_ACT1.Text = StrConv(txt_ACT1.Text, vbUpperCase)
        If Len(txt_ACT1.Text) = 4 Then
            txt_ACT2.Focus()
        End If
    End Sub

    Private Sub txt_ACT2_TextChanged(sender As Object, e As EventArgs) Handles txt_ACT2.TextChanged
        txt_ACT2.Text = StrConv(txt_ACT2.Text, vbUpperCase)
        If Len(txt_ACT2.Text) = 4 Then
            txt_ACT3.Focus()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RuntimeSettings.DebugEnabled = True
        autoClose = False
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub
End Class
End Namespace
