' Fills the form's Excel sheet with category rows from the remote server, placing each field under
' the column whose row-1 header matches one of four type constants. The click handler first finds
' the header columns, then queries the dataset and writes one sheet row per data row, passing the
' reference field through FormatTimeText. If the query returns no rows, it offers to open the
' director master form instead. Finally, the button's enabled state follows whether cell L1 holds
' a value.
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports ENTITY
Imports System.ComponentModel
Imports App

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    Private Sub FillSheetFromDataSet(e As Object, f As EventArgs) Handles Btn_FillDir.Click

        Dim dir_col_no As Integer, type_col_no As Integer, label_col_no As Integer, ref_col_no As Integer
        Dim i As Integer, st_char As String
        Try
            Dim textType As String = Dim_Constants.c_Type_Type.ToString
            Dim textLabel As String = Dim_Constants.C_Type_Lable.ToString
            Dim textDir As String = Dim_Constants.c_Type_Dir.ToString
            Dim textRef As String = Dim_Constants.c_Type_RefNo.ToString
            ' Column positions are kept as character codes 65 to 90, so Chr of a stored number
            ' gives the column letter directly, e.g. 67 gives C; a header that is not found leaves
            ' its number at zero.
            For i = 65 To 90
                st_char = Chr(i)

                If xlCheck_IsEmpty_B(CStr(Trim(xlGetValue_CStr_SubSt(ExcelObj, st_char & "1"))), CStr(Trim(textType))) = False Then
                    type_col_no = i


                ElseIf xlCheck_IsEmpty_B(CStr(Trim(xlGetValue_CStr_SubSt(ExcelObj, st_char & "1"))), CStr(Trim(textLabel))) = False Then
                    label_col_no = i

                ElseIf xlCheck_IsEmpty_B(CStr(Trim(xlGetValue_CStr_SubSt(ExcelObj, st_char & "1"))), CStr(Trim(textDir))) = False Then
                    dir_col_no = i
                ElseIf xlCheck_IsEmpty_B(CStr(Trim(xlGetValue_CStr_SubSt(ExcelObj, st_char & "1"))), CStr(Trim(textRef))) = False Then
                    ref_col_no = i
                Else
                    ' Scanning stops at the first unmatched header once the reference column and
                    ' at least one of the other three columns have been found.
                    If (dir_col_no > pintZero Or label_col_no > pintZero Or type_col_no > pintZero) And ref_col_no > pintZero Then
                        Exit For
                    End If
                End If

            Next
            Dim strCmd As String = 0.ToString
            Dim objDt As DataSet = New DataSet

            _remoteServer.GetDataSet(AppSettings.Connection, strCmd, AppSettings.ConnectionStatus, objDt, "Category")

            If objDt.Tables(0).Rows.Count > pintZero Then
                Dim i2 As Integer = 2

                For Each dr As DataRow In objDt.Tables(0).Rows

                    ' Data starts in row 2 under the headers, and column A gets a running number
                    ' one less than the row, so row 2 gets 1.
                    xlSheetSetVal(ExcelObj, "A" & i2, i2 - 1)

                    ' A non-empty first field is cut to two characters before being joined to the
                    ' second field, e.g. "ABC" and "X" give "AB_X".
                    If Len(Strings.Left(dr(0), 2)) > pintZero Then
                        xlSheetSetVal(ExcelObj, Chr(dir_col_no) & i2, Strings.Left(dr(0), 2) & "_" & dr(1))
                    Else
                        xlSheetSetVal(ExcelObj, Chr(dir_col_no) & i2, dr(0) & "_" & dr(1))
                    End If
                    xlSheetSetVal(ExcelObj, Chr(type_col_no) & i2, dr(2))
                    xlSheetSetVal(ExcelObj, Chr(ref_col_no) & i2, FormatTimeText(dr(3)))
                    xlSheetSetVal(ExcelObj, Chr(label_col_no) & i2, dr(4))
                    i2 = i2 + 1
                Next
            Else
                Dim iLoad As Integer = MsgBox(msgLoadTemplate, vbYesNo, vbError)
                If iLoad = vbYes Then
                    If FormRegistry.DirectorMasterForm Is Nothing Then
                        FormRegistry.DirectorMasterForm = New Frm_DirectorMas
                        SetFullScreen(FormRegistry.DirectorMasterForm, FormRegistry.MainForm)
                        ShowForm(FormRegistry.DirectorMasterForm)
                    ElseIf IsNothing(FormRegistry.DirectorMasterForm) = True Then
                        FormRegistry.DirectorMasterForm = New Frm_DirectorMas
                        SetFullScreen(FormRegistry.DirectorMasterForm, FormRegistry.MainForm)
                        ShowForm(FormRegistry.DirectorMasterForm)
                    Else
                        Dim is_open As Boolean = IsFormOpen(FormRegistry.DirectorMasterForm)
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' Btn_FillDir stays enabled only while cell L1 has a value.
            If xlSheetGetVal(ExcelObj, "L1") <> Nothing Then
                SetEnableDisable(Btn_FillDir, True)
            Else
                SetEnableDisable(Btn_FillDir, False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
        End Try

    End Sub


    Private Function FormatTimeText(ByVal e As String) As Object
        Dim k As String = ""
        Try
            ' Values shorter than two characters return an empty string, as does any exception,
            ' which is swallowed here.
            If Len(e) >= pintTwo Then
                ' Keeps the first character, the next up to six characters and the last character,
                ' with strEmpty between each part; for "AB" the parts are "A", "B" and "B".
                Dim result = New String() {Mid(e, 1, 1), strEmpty, Mid(e, 2, 6), strEmpty, Strings.Right(e, 1)}
                k = String.Concat(result)
            End If
        Catch ex As Exception
        End Try

        Return k

    End Function


End Class
