Imports AdvancedDataGridView
Imports RemoteClass
Imports WebControl
Imports WebControlCS.UtilHelper

Partial Public Class frm_GenerateXml2011
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the generate button. Steps run in this order: settings check, report-type check,
    ''' date validation, database writes, data and tree reload, then row building and export. Any
    ''' early Return leaves the database and the grid untouched.
    ''' </summary>
    Private Sub OnGenerateXmlClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' When ScrollOffsetX is zero, a help message is shown and the settings dialog opens in
        ' mode 1. The value is checked again after the dialog closes, and the handler stops if it
        ' is still zero.
        If ScrollOffsetX = 0 Then
            Dim infoResult = MessageBox.Show(HELPMSG, HEADINGMSG, MessageBoxButtons.OK, MessageBoxIcon.Information)
            OtherSettingsForm = New Frm_OtherSettings()
            OtherSettingsForm.sendoption(1)
            Dim pessresult As DialogResult = OtherSettingsForm.ShowDialog
            If (ScrollOffsetX = 0) Then
                Return
            End If
        End If
        ' UCase on both sides makes these comparisons case-insensitive. This report type stops the
        ' handler with a message and returns focus to the combo. The two types below clear
        ' AccountCode and then carry on.
        If (UCase(WebCombo1.SelectedText) = UCase("Shareholders Funds")) Then
            Dim rw = MessageBox.Show("Guidance Note on Preparation Of Structured Digital Statements only for Equity could not be generated.", "BSXBRL", MessageBoxButtons.OK)
            WebCombo1.Focus()
            Return
        ElseIf UCase(WebCombo1.SelectedText) = UCase("Statement of Changes in Shareholders Fund") Then
            AccountCode = ""
        ElseIf UCase(WebCombo1.SelectedText) = UCase("Cash Flow Statement") Then
            AccountCode = ""
        End If
        ' A failed check has already shown its message and focused the picker, so the handler only
        ' has to return. No connection has been opened yet at this point.
        If (ValidateDates()) = False Then
            Return
        End If
        ' Opens the remote connection. The company id is appended to the base connection string.
        _remoteServer.InitialiseConn(Connection, ConnectionString & CompanyId & "", ConnString(), 1)
        Try
            ' Clears this year's and this company's FAEntry rows before new ones are written. A
            ' message appears only when the affected count is not positive and ConnectionStatus is
            ' non-blank. For example, 0 rows with an empty status shows nothing. If the result
            ' cannot be converted by CInt, the exception goes to the Catch below.
            If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "delete  from FAEntry where YearId=" & Yearid & " and" &
                        " (CoCode='" & cocode & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                Dim kk1 = MessageBox.Show(ConnectionStatus)
            End If

            Dim ctl As System.Windows.Forms.Control
            For Each ctl In GroupBox2.Controls
                If ctl.Name.Contains("") = False And ctl.Name.Contains("") = False And ctl.Name.Contains("") = False Then
                    If UCase(ctl.Name).Contains(UCase("Date")) Then
                        If CType(ctl, DateTimePicker).Checked Then
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Original & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                Dim hhh = MessageBox.Show(ConnectionStatus)
                            End If
                        End If
                    ElseIf UCase(ctl.Name).Contains(UCase("Period")) Then
                        If CType(ctl, DateTimePicker).Checked Then
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Current & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                Dim kkkk = MessageBox.Show(ConnectionStatus)
                            End If
                        End If
                    ElseIf UCase(ctl.Name).Contains(UCase("Consecutive")) Then
                        If CType(ctl, DateTimePicker).Checked Then
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                               DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Current - 1 & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                Dim hhh = MessageBox.Show(ConnectionStatus)
                            End If
                        End If
                    ElseIf UCase(ctl.Name).Contains(UCase("String")) Then
                        If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, WebTextBox).Tag & "'" & "," &
                            Clean(Trim(CType(ctl, WebTextBox).Text)) & ",'" & cocode & "','" & Original & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                            Dim hhh = MessageBox.Show(ConnectionStatus)
                        End If
                    End If
                End If
            Next
            ' GroupBox3 and GroupBox4 are read only while YearOfOperationCheck is unchecked. When
            ' it is checked, GroupBox2 and CheckBox1 are the only sources handled in this Try.
            If YearOfOperationCheck.Checked = False Then
                For Each ctl In GroupBox3.Controls
                    If ctl.Name.Contains("") = False And ctl.Name.Contains("") = False And ctl.Name.Contains("") = False Then
                        If UCase(ctl.Name).Contains(UCase("Date")) Then
                            If CType(ctl, DateTimePicker).Checked Then
                                If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                    DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Original & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                    Dim hhh = MessageBox.Show(ConnectionStatus)
                                End If
                            End If
                        ElseIf UCase(ctl.Name).Contains(UCase("Period")) Then
                            If CType(ctl, DateTimePicker).Checked Then
                                If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                    DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Current & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                    Dim kkkk = MessageBox.Show(ConnectionStatus)
                                End If
                            End If
                        ElseIf UCase(ctl.Name).Contains(UCase("Consecutive")) Then
                            If CType(ctl, DateTimePicker).Checked Then
                                If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                  DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Current - 1 & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                    Dim kkkk = MessageBox.Show(ConnectionStatus)
                                End If
                            End If
                        ElseIf UCase(ctl.Name).Contains(UCase("String")) Then
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, WebTextBox).Tag & "'" & "," &
                                Clean(txt_Srn1.Text) & ",'" & cocode & "','" & Original & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                Dim kkkk = MessageBox.Show(ConnectionStatus)
                            End If
                        End If
                    End If
                Next
                For Each ctl In GroupBox4.Controls
                    If ctl.Name.Contains("") = False And ctl.Name.Contains("") = False And ctl.Name.Contains("") = False Then
                        If UCase(ctl.Name).Contains(UCase("Date")) Then
                            If CType(ctl, DateTimePicker).Checked Then
                                If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                    DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Original & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                    Dim hhh = MessageBox.Show(ConnectionStatus)
                                End If
                            End If
                        ElseIf UCase(ctl.Name).Contains(UCase("Period")) Then
                            If CType(ctl, DateTimePicker).Checked Then
                                If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                    DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Current & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                    Dim kkkk = MessageBox.Show(ConnectionStatus)
                                End If
                            End If
                        ElseIf UCase(ctl.Name).Contains(UCase("Consecutive")) Then
                            If CType(ctl, DateTimePicker).Checked Then
                                If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, DateTimePicker).Tag & "'" & "," &
                                  DateToNumber(CType(ctl, DateTimePicker).Value) & ",'" & cocode & "','" & Current - 1 & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                    Dim llll = MessageBox.Show(ConnectionStatus)
                                End If
                            End If
                        ElseIf UCase(ctl.Name).Contains(UCase("String")) Then
                            If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & CType(ctl, WebTextBox).Tag & "'" & "," &
                                Clean(txt_Srn1.Text) & ",'" & cocode & "','" & Original & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                                Dim llll = MessageBox.Show(ConnectionStatus)
                            End If
                        End If
                    End If
                Next
            End If

            ' When CheckBox1 is checked, the txt_Srn1 text is written. Its key is Val of the box's
            ' Tag, so a non-numeric Tag is written as 0.
            If CheckBox1.Checked = True Then
                If Not (CInt(_remoteServer.ExecuteNonQueryNew(Connection, "insert into FAEntry values(" & Yearid & ",'" & Val(txt_Srn1.Tag) & "'" & "," &
                    Clean(txt_Srn1.Text) & ",'" & cocode & "','" & Original & "')", ConnectionStatus, Nothing)) > 0 Or Trim(ConnectionStatus) = "") Then
                    Dim aaa = MessageBox.Show(ConnectionStatus)
                End If
            End If
            ' Reloads the data sets and rebuilds the report tree so they reflect the rows just
            ' written. An exception anywhere in the Try shows its message and returns before any
            ' export.
            Dim yy As Boolean = LoadDataSets()
            LoadReportAndTree()
        Catch ex As Exception
            Dim aaa = MessageBox.Show(ex.Message)
            Return
        End Try

        ' Runs outside the Try, so exceptions from row building or from the export are not caught
        ' by this handler.
        Dim yy1 As Boolean = BuildReportRows()
        ' The wait form is shown on the UI thread. DoEvents lets it paint before ExportGrid blocks
        ' the thread, and the second DoEvents processes its closing.
        WaitForm = New frm_wait
        WaitForm.Show()
        Application.DoEvents()
        ExportBuffers.ExportGrid(_dataSet, CalendarTree)
        WaitForm.Close()
        Application.DoEvents()
    End Sub
    Private Sub OnFillTreeClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Search.Click
        ' BackgroundWorker.RunWorkerAsync throws InvalidOperationException if the worker is still
        ' busy from an earlier click.
        bgw_FillTree.RunWorkerAsync()
    End Sub
    Private Sub OnClearSearchClick(ByVal sender As Object, ByVal e As EventArgs) Handles WebTextBox1.Click
        ' Clicking the search box clears whatever it holds, hint text included, and resets the
        ' text colour to black for typed input.
        WebTextBox1.Text = ""
        WebTextBox1.ForeColor = Color.Black
    End Sub
    Private Sub OnTreeKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CalendarTree.KeyDown
        ' Only unmodified letter and digit keys open the search dialog, and only when the tree has
        ' nodes. Ctrl or Alt combinations and other keys fall through to the grid.
        If CalendarTree.Nodes.Count > 0 AndAlso Not e.Control AndAlso Not e.Alt AndAlso ((e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z) OrElse (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9)) Then
            Using sp As New Frm_NewSelectNode
                sp.SendOption(_dataSet, CalendarTree.Nodes(0), "Amount", CalendarTree)
                sp.Location = New Point(SplitContainer1.Panel1.Width + WebTextBox1.Location.X, WebTextBox1.Location.Y)
                ' The typed key seeds the search text. Letter key codes equal uppercase character
                ' codes, so Keys.A (65) gives "A" and Keys.D0 (48) gives "0".
                sp.txt_Search.Text = ChrW(e.KeyCode)
                ' The Using block disposes the dialog once ShowDialog returns. Focus then goes
                ' back to the tree.
                Dim passresult As DialogResult = sp.ShowDialog
            End Using
            CalendarTree.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Depth-first, pre-order search by the numeric id in cell 0. A node is tested before its
    ''' children, and an earlier sibling's whole subtree is searched before the next sibling. The
    ''' starting node itself is never compared.
    ''' </summary>
    Public Function GetNode(ByVal Id As Integer, Optional ByVal nde As TreeGridNode = Nothing, Optional ByVal ndeNme As String = "") As TreeGridNode
        ' ndeNme picks a top-level statement node under the root by its clm_statement cell. If
        ' none matches and no nde was passed, the search starts at the root instead. A passed nde
        ' is kept when no name matches.
        If ndeNme <> "" Then
            For Each td As TreeGridNode In CalendarTree.Nodes(0).Nodes
                If td.Cells(CalendarTree.Columns("clm_statement").Index).Value = ndeNme Then
                    nde = td
                    Exit For
                End If
            Next
            If nde Is Nothing Then
                nde = CalendarTree.Nodes(0)
            End If
        Else
            If nde Is Nothing Then
                nde = CalendarTree.Nodes(0)
            End If
        End If
        Dim n2 As TreeGridNode = Nothing
        For Each n1 As TreeGridNode In nde.Nodes
            ' Val reads the leading number of the cell text. For example, "12abc" gives 12, and an
            ' empty or non-numeric cell gives 0, so an Id of 0 matches the first such node.
            If Val(n1.Cells(0).Value) = Id Then
                Return n1
            End If
            If n1.HasChildren Then
                ' Recursive calls pass no ndeNme, so the name filter only decides where the search
                ' starts.
                n2 = GetNode(Id, n1)
                If Not n2 Is Nothing Then
                    Return n2
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Same walk and start-node rules as GetNode. It returns the first node, in pre-order, whose
    ''' cell 1 equals Nme.
    ''' </summary>
    Public Function GetNodeByName(ByVal Nme As String, Optional ByVal nde As TreeGridNode = Nothing, Optional ByVal ndeNme As String = "") As TreeGridNode

        If ndeNme <> "" Then
            For Each td As TreeGridNode In CalendarTree.Nodes(0).Nodes
                If td.Cells(CalendarTree.Columns("clm_statement").Index).Value = ndeNme Then
                    nde = td
                    Exit For
                End If
            Next
            If nde Is Nothing Then
                nde = CalendarTree.Nodes(0)
            End If
        Else
            If nde Is Nothing Then
                nde = CalendarTree.Nodes(0)
            End If
        End If
        Dim n2 As TreeGridNode = Nothing
        For Each n1 As TreeGridNode In nde.Nodes
            If n1.Cells(1).Value = Nme Then
                Return n1
            End If
            If n1.HasChildren Then
                n2 = GetNodeByName(Nme, n1)
                If Not n2 Is Nothing Then
                    Return n2
                End If
            End If
        Next
        Return Nothing
    End Function
    Private Sub NavigateToDefaultNode()
        ' Unlike the click handler, these comparisons use the exact SelectedText and are not
        ' case-insensitive. Other report types leave the current node unchanged.
        If WebCombo1.SelectedText = "Statement of Changes in Shareholders Fund" Then
            Dim nde As TreeGridNode
            nde = GetNodeByName("Statement of Changes in Equity")
            SaveNodeTree(nde)
        ElseIf WebCombo1.SelectedText = "Cash Flow Statement" Then
            Dim nde As TreeGridNode
            ' The income statement type selects the cash flow variant. An empty
            ' TypeOfIncomeStatement looks up "Cash Flow Statement Direct", and any other value
            ' looks up "Cash Flow Statement Indirect".
            nde = GetNodeByName(CStr(IIf(TypeOfIncomeStatement = "", "Cash Flow Statement Direct", "Cash Flow Statement Indirect")))
            SaveNodeTree(nde)
        End If
    End Sub
End Class
