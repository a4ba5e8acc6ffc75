' Shows one assessment year's tax rows in an editable grid, then turns the grid back into paired
' rows in the tax tagging form's pending-save table. A caller passes a data set and a tree node to
' SendOption, which fills the grid at once from the "Tax" table. The rows are filtered by the
' node's first tag value and the Original entry flag. SendOption must run before the form loads,
' because the Load handler reads the open type it stores to decide whether to show Save and set
' the tagging form's save flag. Saving rebuilds the shared table from the grid and closes the form
' only when that succeeds.
Imports AdvancedDataGridView
Imports App

Public Class Frm_ShowDetailsTax
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Source data; ShowDetails reads only its "Tax" table.
    ''' </summary>
    Private ds As DataSet
    ''' <summary>
    ''' Tree node whose Tag(0) is the assessment year ID, used both to filter the loaded rows and to
    ''' stamp every saved row.
    ''' </summary>
    Private CurrentNode As TreeGridNode
    ''' <summary>
    ''' A value of 1 makes the Load handler show Save. SendOption overwrites this with its own
    ''' default of 0, so callers must pass 1 to enable saving, and a failed fill resets it to 0.
    ''' </summary>
    Dim OpenType As Integer = 1
    ''' <summary>
    ''' Stores the inputs before filling because ShowDetails reads ds and CurrentNode; call it
    ''' before the form is shown so Load sees OpenType.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal nd As TreeGridNode, Optional OpenType As Integer = 0)
        Me.OpenType = OpenType
        Me.ds = ds
        Me.CurrentNode = nd
        Call ShowDetails()
    End Sub


    ''' <summary>
    ''' Rounds a numeric string half away from zero: to a whole number when AppSettings.ItemCount is
    ''' 1 or 2, otherwise to two decimals. The fraction is read from the text after the dot and the
    ''' integer part is stepped one unit away from zero, so "12.5" gives 13 and "-12.7" gives -13.
    ''' Text without a dot is converted as is.
    ''' </summary>
    Private Function ConvertDecimal(ByVal sVal As String) As Double
        If AppSettings.ItemCount = 1 Or AppSettings.ItemCount = 2 Then
            If sVal.Contains(".") Then
                If CDbl(sVal) >= 0 Then
                    If CDbl(sVal.Substring(sVal.IndexOf("."))) >= 0.5 Then
                        ConvertDecimal = CDbl(sVal.Substring(0, sVal.IndexOf("."))) + 1
                    Else
                        ConvertDecimal = CDbl(sVal.Substring(0, sVal.IndexOf(".")))
                    End If
                ElseIf CDbl(sVal.Substring(sVal.IndexOf("."))) >= 0.5 Then
                    ' For negatives the fraction text still starts with the dot, so ".7" reads as
                    ' 0.7 while "-12" carries the sign; subtracting 1 moves away from zero.
                    ConvertDecimal = CDbl(sVal.Substring(0, sVal.IndexOf("."))) - 1
                Else
                    ConvertDecimal = CDbl(sVal.Substring(0, sVal.IndexOf(".")))
                End If
            Else
                ConvertDecimal = CDbl(sVal)
            End If
        Else
            ' Scaling by 100 lets the same integer rounding work at hundredths, so "3.456" becomes
            ' "345.6", rounds to 346, and returns 3.46.
            sVal = CStr(CDbl(sVal) * 100)
            If sVal.Contains(".") Then
                If CDbl(sVal) >= 0 Then
                    If CDbl(sVal.Substring(sVal.IndexOf("."))) >= 0.5 Then
                        ConvertDecimal = (CDbl(sVal.Substring(0, sVal.IndexOf("."))) + 1) / 100
                    Else
                        ConvertDecimal = CDbl(sVal.Substring(0, sVal.IndexOf("."))) / 100
                    End If
                ElseIf CDbl(sVal.Substring(sVal.IndexOf("."))) >= 0.5 Then
                    ConvertDecimal = (CDbl(sVal.Substring(0, sVal.IndexOf("."))) - 1) / 100
                Else
                    ConvertDecimal = CDbl(sVal.Substring(0, sVal.IndexOf("."))) / 100
                End If
            Else
                ConvertDecimal = CDbl(sVal) / 100
            End If
        End If
    End Function
    ''' <summary>
    ''' Climbs from par until reaching a node whose parent's first cell matches the first cell of
    ''' the root node in the trial tagging form's taxonomy grid, then returns that node's Sign
    ''' column value as text. If par already sits directly under such a parent, its own Sign is
    ''' returned; any exception while climbing, such as running out of parents, yields "".
    ''' </summary>
    Private Function GetMultiply(ByVal par As TreeGridNode) As String
        Dim p As TreeGridNode = par
        Dim idx As Integer = 0
        With FormRegistry.TagTrialForm
            idx = .tgv_Taxonomy.Columns("Sign").Index
            Do While True
                Try
                    If p.Parent.Cells(0).Value = .tgv_Taxonomy.Nodes(0).Cells(0).Value Then
                        GetMultiply = CStr(p.Cells(idx).Value)
                    Else
                        p = p.Parent
                        ' Continue Do re-enters the Try with the parent, so each level is tested
                        ' in turn.
                        Continue Do
                    End If
                Catch ex As Exception
                    GetMultiply = ""
                End Try
                ' Reached after a match or an exception; both have set the result first.
                Exit Do
            Loop
        End With
    End Function
    ''' <summary>
    ''' Rows are filled in the order they were added, so rwCount stays equal to newIdx. Any
    ''' exception stops the fill, is reported, and hides the Save button.
    ''' </summary>
    Private Sub ShowDetails()
        Try
            dgv_Detail.Rows.Clear()
            Dim rwCount As Integer = 0
            ' The filter is built as text: the year ID is quoted as a string, while the IsEnter
            ' flag is inserted bare.
            For Each r As DataRow In ds.Tables("Tax").Select("AssessmentYearID = '" & SessionState.ToStr(CurrentNode.Tag(0)) & "' and IsEnter = " & AppSettings.Original)
                Dim newIdx As Integer = dgv_Detail.Rows.Add()
                dgv_Detail.Rows(rwCount).Cells(0).Value = CStr(SessionState.Clean(r("TaxAccountLinkID")))
                ' Amount goes into both columns 3 and 4, and the footnote into column 8; columns 9
                ' and 10 are not filled here. SaveData writes column 3 to the Original row and
                ' column 4 to the Current row, and compares 9 and 10 against the loaded footnote
                ' in 8.
                dgv_Detail.Rows(rwCount).Cells(3).Value = CDbl(SessionState.Clean(r("Amount")))
                dgv_Detail.Rows(rwCount).Cells(4).Value = CDbl(SessionState.Clean(r("Amount")))
                dgv_Detail.Rows(rwCount).Cells(8).Value = SessionState.Clean(r("FootNote"))
                dgv_Detail.Rows(rwCount).Cells(2).Value = CStr(SessionState.Clean(r("TaxAccountLinkID")))
                dgv_Detail.Rows(rwCount).Cells(1).Value = SessionState.Clean(r("DescriptionTH"))
                rwCount += 1
            Next
        Catch ex As Exception
            ' Resetting OpenType keeps the Load handler from showing Save again when the fill
            ' fails before the form loads.
            Me.OpenType = 0
            Me.btn_Save.Visible = False
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Frm_ShowDetailsTax_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(False)
    End Sub

    Private Sub Frm_ShowDetailsTax_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            ' Escape closes the form through the same CloseForm helper that the Close and Save
            ' buttons use.
            Call CloseForm(Me)
        End If
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Call CloseForm(Me)
    End Sub
    ''' <summary>
    ''' Replaces the whole pending-save table with this grid's rows. A failure partway through
    ''' restores the previous rows and is raised to the caller.
    ''' </summary>
    Private Sub SaveData()
        ' Copy takes both structure and rows, so the catch can put the table back as it was.
        Dim backup As DataTable = FormRegistry.TaxTagForm.dt_SaveData.Copy()
        Try
            FormRegistry.TaxTagForm.dt_SaveData.Rows.Clear()
            Dim idx As Integer = 0
            For Each row As DataGridViewRow In dgv_Detail.Rows
                idx += 1
                ' idx counts from 1, so it equals Rows.Count only on the final grid row, which is
                ' never saved.
                If idx <> dgv_Detail.Rows.Count Then
                    ' The four branches cover every combination of two tests, so each saved grid
                    ' row adds two rows. One is an Original row with the Amount from column 3 and
                    ' the footnote from column 9; the other is a Current row with column 4 and the
                    ' footnote from column 10. A footnote is written only when it differs from the
                    ' loaded footnote in column 8, and otherwise becomes "". Example: if 8 and 9
                    ' hold "A" and 10 holds "B", the Original row gets "" and the Current row gets
                    ' "B".
                    If row.Cells(8).Value <> row.Cells(10).Value And row.Cells(8).Value <> row.Cells(9).Value Then
                        Dim c As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        Dim c_Prev As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        c.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c.Item("FootNote") = row.Cells(9).Value
                        c.Item("Amount") = row.Cells(3).Value
                        c.Item("IsEnter") = AppSettings.Original
                        c.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c)

                        c_Prev.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c_Prev.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c_Prev.Item("FootNote") = row.Cells(10).Value
                        c_Prev.Item("Amount") = row.Cells(4).Value
                        c_Prev.Item("IsEnter") = AppSettings.Current
                        c_Prev.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c_Prev)
                    ElseIf row.Cells(8).Value = row.Cells(10).Value And row.Cells(8).Value <> row.Cells(9).Value Then
                        Dim c As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        Dim c_Prev As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        c.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c.Item("FootNote") = row.Cells(9).Value
                        c.Item("Amount") = row.Cells(3).Value
                        c.Item("IsEnter") = AppSettings.Original
                        c.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c)

                        c_Prev.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c_Prev.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c_Prev.Item("FootNote") = ""
                        c_Prev.Item("Amount") = row.Cells(4).Value
                        c_Prev.Item("IsEnter") = AppSettings.Current
                        c_Prev.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c_Prev)
                    ElseIf row.Cells(8).Value <> row.Cells(10).Value And row.Cells(8).Value = row.Cells(9).Value Then
                        Dim c As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        Dim c_Prev As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        c.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c.Item("FootNote") = ""
                        c.Item("Amount") = row.Cells(3).Value
                        c.Item("IsEnter") = AppSettings.Original
                        c.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c)

                        c_Prev.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c_Prev.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c_Prev.Item("FootNote") = row.Cells(10).Value
                        c_Prev.Item("Amount") = row.Cells(4).Value
                        c_Prev.Item("IsEnter") = AppSettings.Current
                        c_Prev.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c_Prev)
                    ElseIf row.Cells(8).Value = row.Cells(10).Value And row.Cells(8).Value = row.Cells(9).Value Then
                        Dim c As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        Dim c_Prev As DataRow = FormRegistry.TaxTagForm.dt_SaveData.NewRow
                        c.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c.Item("FootNote") = ""
                        c.Item("Amount") = row.Cells(3).Value
                        c.Item("IsEnter") = AppSettings.Original
                        c.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c)

                        c_Prev.Item("TaxAccountLinkID") = row.Cells(2).Value
                        c_Prev.Item("AssessmentYearID") = CurrentNode.Tag(0)
                        c_Prev.Item("FootNote") = ""
                        c_Prev.Item("Amount") = row.Cells(4).Value
                        c_Prev.Item("IsEnter") = AppSettings.Current
                        c_Prev.Item("DescriptionTH") = row.Cells(1).Value
                        FormRegistry.TaxTagForm.dt_SaveData.Rows.Add(c_Prev)

                    End If
                End If
            Next
        Catch ex As Exception
            ' Clear drops the rows added so far, and Merge brings back the copied rows before the
            ' error is raised again for btn_Save_Click to report.
            FormRegistry.TaxTagForm.dt_SaveData.Clear()
            FormRegistry.TaxTagForm.dt_SaveData.Merge(backup)
            Throw
        End Try
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        ' The save flag is set before SaveData runs, so it stays set even when the save fails.
        If Not FormRegistry.TaxTagForm Is Nothing Then FormRegistry.TaxTagForm.Save_Flag = True
        Try
            SaveData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' On failure the form stays open with the grid as edited, so the user can retry.
            Exit Sub
        End Try
        Call CloseForm(Me)
    End Sub

    Private Sub Frm_ShowDetailsTax_Load(sender As Object, e As EventArgs) Handles Me.Load
        If OpenType = 1 Then
            ' Runs on load, so the tagging form is flagged as soon as an editable view opens, not
            ' only after Save is pressed.
            If Not FormRegistry.TaxTagForm Is Nothing Then FormRegistry.TaxTagForm.Save_Flag = True
            Me.btn_Save.Visible = True
        End If
    End Sub
End Class
