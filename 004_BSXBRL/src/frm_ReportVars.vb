''' <summary>
''' A form that lets the user assign text and a type to each report variable found in an HTML
''' report, and keeps those assignments per user in an XML file in the Setting folder under the
''' startup path. SendOption loads the saved table into dt_var, falling back to an empty one, and
''' stores the HTML. It then fills cmb_Dir from the excelmap table and builds one grid row per
''' variable. Clicking a text cell lays cmb_Dir over it, and Enter or Tab copies the chosen text
''' back through pre_row and pre_col. Save rebuilds dt_var from the grid, rewrites the file and
''' disposes the form.
''' </summary>
Public Class frm_ReportVars
    Private HTM As String = ""
    Private VarExist As ArrayList
    Public dt_var As DataTable
    Public open_Flag As Boolean = False
    Private pre_row As Integer = 0
    Private pre_col As Integer = 0

    ''' <summary>
    ''' Creates an empty dt_var with three string columns, the schema that btn_Save_Click fills and
    ''' that load_file falls back to.
    ''' </summary>
    Private Sub startNewTable()
        Dim Value As String = ""
        dt_var = New DataTable
        Call dt_var.Columns.Add("VarName", Value.GetType)
        Call dt_var.Columns.Add("VarText", Value.GetType)
        Call dt_var.Columns.Add("VarType", Value.GetType)
        dt_var.AcceptChanges()
    End Sub

    Public Sub SendOption(ByVal HtmlReport As String)

        WebCaptionForm1.CaptionLabel.Text = "ตัวแปรของรายงาน"
        cmb_Dir.Visible = True
        load_file()
        HTM = HtmlReport
        VarExist = New ArrayList
        cmb_Vars()
        grdLoad()


    End Sub

    Private Sub load_file()
        Try
            Dim tmp As New DataSet
            ' A missing file, unreadable XML or a DataSet with no tables throws, so the catch
            ' leaves dt_var as a fresh empty table.
            Dim result As XmlReadMode = tmp.ReadXml(Application.StartupPath & "\Setting\" & App.AppSettings.UserName & "_tb_ReportVars.xml")
            dt_var = tmp.Tables(0).Copy()
        Catch ex As Exception
            startNewTable()
        End Try
    End Sub

    Private Sub grdLoad()
        Dim row As String
        Try

            Dim sVarGet As String
            Dim sVar As String


            row = HTM

            While row.Contains("VAR:##")

                ' Takes the text between the marker and the first semicolon, e.g. "a
                ' VAR:##Total;b" gives start 3+6=9, length 14-3-6=5, so "Total".
                sVarGet = Mid(row, InStr(row, "VAR:##") + 6, (InStr(row, ";") - (InStr(row, "VAR:##"))) - 6)

                If VarExist.Contains(sVarGet) = False Then
                    VarExist.Add(sVarGet)
                End If

                ' Cuts the text after that semicolon so the loop moves on to the next marker;
                ' VarExist keeps each name once, in first-seen order.
                row = Mid(row, InStr(row, ";") + 1)
            End While


            ' A name with a saved row gets its text and type prefilled. A name without one is
            ' added blank and sets open_Flag.
            For Each sVar In VarExist
                Dim dr() As DataRow
                ' The name is placed inside single quotes in the DataTable filter expression.
                dr = dt_var.Select("VarName='" & App.SessionState.ToStr(sVar) & "'")
                If dr.Length > 0 Then
                    grd_Var.Rows.Add(sVar, dr(0).Item("VarText"), dr(0).Item("VarType"))
                Else
                    open_Flag = True
                    grd_Var.Rows.Add(sVar, "")

                End If

            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmb_Vars()
        cmb_Dir.Items.Clear()
        ' Each item is the cellname, with ",topic" and ",cellref" appended only when non-empty.
        ' For example, A1 with no topic and cellref B2 gives "A1,B2".
        For Each row As DataRow In App.GridState2.ReportData.Tables("excelmap").Rows
            cmb_Dir.Items.Add(App.SessionState.Clean(row("cellname")) & _
                              IIf(Len(CStr(App.SessionState.Clean(row("topic")))) > 0, "," & CStr(App.SessionState.Clean(row("topic"))), "") & _
                              IIf(Len(CStr(App.SessionState.Clean(row("cellref")))) > 0, "," & CStr(App.SessionState.Clean(row("cellref"))), ""))

        Next

    End Sub

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Try
            startNewTable()

            ' The saved table holds only this grid's rows, so variables saved earlier but absent
            ' from this report are dropped from the file.
            For Each row As DataGridViewRow In grd_Var.Rows
                dt_var.Rows.Add(App.SessionState.Clean(row.Cells(0).Value), App.SessionState.Clean(row.Cells(1).Value), App.SessionState.Clean(row.Cells(2).Value))
            Next
            dt_var.TableName = "tb_ReportVars"
            If System.IO.File.Exists(Application.StartupPath & "\Setting\" & App.AppSettings.UserName & "_tb_ReportVars.xml") Then

                System.IO.File.Delete(Application.StartupPath & "\Setting\" & App.AppSettings.UserName & "_tb_ReportVars.xml")
            End If
            Dim tmp_set As New DataSet
            tmp_set.Tables.Add(dt_var)
            Dim objJobXML As New System.Xml.Serialization.XmlSerializer(tmp_set.GetType)
            Dim objJobWriter As New System.IO.FileStream(Application.StartupPath & "\Setting\" & App.AppSettings.UserName & "_tb_ReportVars.xml", System.IO.FileMode.Create)
            objJobXML.Serialize(objJobWriter, tmp_set)
            objJobWriter.Close()

            Me.Dispose()
        Catch ex As Exception
            Dim result As Windows.Forms.DialogResult = MessageBox.Show("เกิดข้อผิดพลาด กรุณาบันทึกข้อมูลใหม่" & vbCrLf & ex.ToString)
        End Try

    End Sub


    Private Sub grd_Var_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grd_Var.CellClick
        Try

            ' The overlay opens only for column 1 on a cell other than the last one clicked. Any
            ' other click, including the same cell again, hides it.
            If e.ColumnIndex = 1 And (pre_row <> e.RowIndex Or pre_col <> e.ColumnIndex) Then

                pre_row = e.RowIndex
                pre_col = e.ColumnIndex

                Dim rec As Rectangle = grd_Var.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                cmb_Dir.Size = rec.Size
                ' The cell rectangle is relative to the grid, so the grid's position is added to
                ' place the combo in form coordinates.
                cmb_Dir.Location = New Point(rec.Location.X + grd_Var.Location.X, _
                                             rec.Location.Y + grd_Var.Location.Y)
                cmb_Dir.SelectedItem = App.SessionState.Clean(grd_Var.Rows(pre_row).Cells(pre_col).Value)
                cmb_Dir.Visible = True
                Dim ll As Boolean = cmb_Dir.Focus()
            Else
                cmb_Dir.Visible = False
                Exit Sub
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmb_Dir_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_Dir.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            ' Writes the combo's text, which may be typed rather than picked from the list.
            grd_Var.Rows(pre_row).Cells(pre_col).Value = cmb_Dir.Text
            cmb_Dir.Visible = False
        ElseIf e.KeyCode = Keys.Escape Then
            cmb_Dir.Visible = False

        End If

    End Sub
    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        Me.Dispose()
    End Sub


End Class
