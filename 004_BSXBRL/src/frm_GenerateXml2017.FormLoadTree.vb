' Loads the shared AppSettings.ExportData tables into the tgv_Taxonomy tree grid and fills its
' node cells with amounts and text. On load the form sets the year column, hooks column resizing
' to the split panel and starts Timer1. The bkw_FillTree worker marshals LoadTaxonomyTreeFromView
' onto the UI thread. BuildTaxonomyTree rebuilds the grid from the Instance table, records each
' row in dt_taxonomy and uses the IsLoadingTree flag and the _rowCounter counter. FillNodeCells,
' FillNodeValue and SumAmountsForCode query the dataset with filter strings built from node paths
' or codes, and LoadReportSettings fills the report fields from a table fetched through
' _remoteServer.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports AdvancedDataGridView
Imports App
Imports RemoteClass
Imports WebControl
Imports WebControlCS

Partial Public Class frm_GenerateXml2017
    Inherits Form

#Region "Variables"

#End Region

#Region "Row Exists"
    ''' <summary>
    ''' Returns True when at least one Instance row matches a filter built by placing the index
    ''' between two fixed fragments, and False when none match.
    ''' </summary>
    Private Function RowExists(ByVal index As Integer) As Boolean
        Dim found As Boolean
        If AppSettings.ExportData.Tables("Instance").Select(ManifestDataHolder.GetString2(28053) & index.ToString & ManifestDataHolder.GetString2(616290)).Length > 0 Then
            found = True
        Else
            found = False
        End If
        Return found
    End Function
#End Region

#Region "Rounding"
    ''' <summary>
    ''' Only LvlOfRounding 1 or 3 uses text after "(" as a remainder. For "12(750", Val reads 12,
    ''' the part after "(" is 750, and 750 &gt;= 500 rounds away from zero to 13. "-12(600" gives
    ''' -13, and "12(499" stays 12.
    ''' </summary>
    Private Function ParseRoundedAmount(cell_value As String) As Double

        If LvlOfRounding = 1 Or LvlOfRounding = 3 Then
            ' Val stops at the first character it cannot read, so Val of the whole text, or of the
            ' text up to and including "(", yields only the leading number.
            If cell_value.Contains("(") Then
                If Val(cell_value) >= 0 Then
                    ' InStr is 1-based, so passing its result to the 0-based Substring skips the
                    ' "(" itself and parses only the digits after it.
                    If Val(cell_value.Substring(InStr(cell_value, "("))) >= 500 Then
                        ParseRoundedAmount = Val(Mid(cell_value, 1, InStr(cell_value, "("))) + 1
                    Else
                        ParseRoundedAmount = Val(Mid(cell_value, 1, InStr(cell_value, "(")))
                    End If
                Else
                    If Val(cell_value.Substring(InStr(cell_value, "("))) >= 500 Then
                        ParseRoundedAmount = Val(Mid(cell_value, 1, InStr(cell_value, "("))) - 1
                    Else
                        ParseRoundedAmount = Val(Mid(cell_value, 1, InStr(cell_value, "(")))
                    End If
                End If
            Else
                ' Without a "(" the text is parsed as is, so "12.4" returns 12.4.
                ParseRoundedAmount = Val(cell_value)
            End If

        Else
            ' Converts the text to a number and back to a string, which drops everything from the
            ' first unreadable character. "12(750" becomes "12", so at these levels the "("
            ' branches below see no "(" and 12 is returned.
            cell_value = Val(cell_value) * 1
            If cell_value.Contains("(") Then
                If Val(cell_value) >= 0 Then
                    If Val(cell_value.Substring(InStr(cell_value, "("))) >= 500 Then
                        ParseRoundedAmount = (Val(Mid(cell_value, 1, InStr(cell_value, "("))) + 1 * 1) / 1
                    Else
                        ParseRoundedAmount = Val(Mid(cell_value, 1, InStr(cell_value, "("))) / 1
                    End If
                Else
                    If Val(cell_value.Substring(InStr(cell_value, "("))) >= 500 Then
                        ParseRoundedAmount = (Val(Mid(cell_value, 1, InStr(cell_value, "("))) - 1 * 1) / 1
                    Else
                        ParseRoundedAmount = Val(Mid(cell_value, 1, InStr(cell_value, "("))) / 1
                    End If
                End If
            Else
                ParseRoundedAmount = Val(cell_value) / 1
            End If
        End If

        Return ParseRoundedAmount
    End Function
#End Region

#Region "Get Value"

    ''' <summary>
    ''' Fills cells 1 and 2 of a node with one value for the date-format filter and one for the
    ''' number-format filter. If the upper-cased ElementId contains a fixed marker, only leaf nodes
    ''' are filled, each with the sum of Fact.Value over matching rows, and non-leaf nodes are left
    ''' untouched. Any other ElementId takes the trimmed text of the first matching row in another
    ''' table. Exceptions are swallowed, so a failure leaves the cells as far as they were set.
    ''' </summary>
    Private Sub FillNodeCells(ByVal nde As TreeGridNode, ByVal ElementId As String)
        Dim KeyString As String
        Dim dr() As DataRow
        Try
            If ElementId.ToUpper.Contains(ManifestDataHolder.GetString2(129509)) Then
                If nde.HasChildren = False Then
                    KeyString = BuildNodePath(nde)
                    ' BuildNodePath gives ';'-separated segments. Empty segments, such as the one
                    ' after a trailing ';' in "A;B;", are skipped, so that path adds two filter
                    ' fragments.
                    Dim arrRow() As String = KeyString.Split(";")
                    Dim strRow As String = ""
                    For Each st As String In arrRow
                        If st <> "" Then
                            strRow = strRow & ManifestDataHolder.GetString2(32097) & st.ToString & ManifestDataHolder.GetString2(340478)
                        End If
                    Next
                    ' Cells are cleared first, so a node with no matching rows shows empty text
                    ' rather than a stale value.
                    nde.Cells(1).Value = ""
                    nde.Cells(2).Value = ""

                    dr = AppSettings.ExportData.Tables("Fact").Select(strRow & ManifestDataHolder.GetString2(616333) & AppSettings.DefaultDateFormat)
                    For Each drFact As DataRow In dr
                        nde.Cells(1).Value = CDbl(nde.Cells(1).Value) + CDbl(drFact("Value"))
                    Next

                    dr = AppSettings.ExportData.Tables("Fact").Select(strRow & ManifestDataHolder.GetString2(616333) & AppSettings.DefaultNumberFormat)
                    For Each drFact As DataRow In dr
                        nde.Cells(2).Value = CDbl(nde.Cells(2).Value) + CDbl(drFact("Value"))
                    Next
                End If
            Else
                KeyString = BuildNodePath(nde)
                Dim arrRow() As String = KeyString.Split(";")
                Dim strRow As String = ""
                For Each st As String In arrRow
                    If st <> "" Then
                        strRow = strRow & ManifestDataHolder.GetString2(32097) & st.ToString & ManifestDataHolder.GetString2(340478)
                    End If
                Next
                nde.Cells(1).Value = ""
                nde.Cells(2).Value = ""

                dr = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(strRow & ManifestDataHolder.GetString2(616333) & AppSettings.DefaultDateFormat)
                If dr.Length > 0 Then
                    ' Only the first matching row is used, even when several rows match.
                    nde.Cells(1).Value = Convert.ToString(dr(0).Item(ManifestDataHolder.GetString2(19943))).Trim
                End If

                dr = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(strRow & ManifestDataHolder.GetString2(616333) & AppSettings.DefaultNumberFormat)
                If dr.Length > 0 Then
                    nde.Cells(2).Value = Convert.ToString(dr(0).Item(ManifestDataHolder.GetString2(19943))).Trim
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Take value"
    ''' <summary>
    ''' Sets cell 13 to a field of the first row whose ElementID equals the ID held in the node's
    ''' Tag list. When no row matches the cell becomes "", and when an error occurs the cell keeps
    ''' its old value.
    ''' </summary>
    Private Sub FillNodeValue(ByRef nde As TreeGridNode)
        Dim dr() As DataRow
        Try
            dr = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(613567)).Select(" [ElementID]='" & CStr(nde.Tag(ManifestKeyHolder.GetInt(552772))) & "'")
            If dr.Length > 0 Then
                nde.Cells(13).Value = Convert.ToString(dr(0).Item(ManifestDataHolder.GetString2(219421)))
            Else
                nde.Cells(13).Value = ""
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Get Previous Year Col"

    ''' <summary>
    ''' Reads AfCl, AfRw and LabelCol from the first row of a settings table. There is no error
    ''' handling here, so an empty table or a non-numeric value throws to the caller.
    ''' </summary>
    Private Sub LoadLayoutSettings()
        Dim dr As DataRow = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(32930)).Rows(0)
        AfCl = CDbl(dr.Item(ManifestDataHolder.GetString2(32947)))
        AfRw = CDbl(dr.Item(ManifestDataHolder.GetString2(32964)))
        LabelCol = CDbl(dr.Item(ManifestDataHolder.GetString2(32981)))
    End Sub

#End Region

#Region "Close Form"

    ''' <summary>
    ''' Disposes the form and forces a garbage collection while it closes, ignoring any exception.
    ''' </summary>
    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose(True)
            GC.Collect()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Preview Key Down"

    ''' <summary>
    ''' Ctrl+Alt+Shift+Esc toggles txt_Prec, and disabling it also clears its text. Ctrl+T shows one
    ''' item from the current node's Tag list and does nothing when no node is selected.
    ''' </summary>
    Private Sub OnTaxonomyKeyDown(sender As Object, e As KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        If e.Alt = True And e.Control = True And e.Shift = True And Keys.Escape = e.KeyCode Then
            If txt_Prec.Enabled = False Then
                txt_Prec.Enabled = True
            Else
                txt_Prec.Enabled = False
                txt_Prec.Text = ""
            End If

        ElseIf e.Control = True And Keys.T = e.KeyCode Then
            If tgv_Taxonomy.CurrentNode Is Nothing Then
                Exit Sub
            End If
            Dim nodeData As Object = tgv_Taxonomy.CurrentNode.Tag
            MessageBox.Show(CStr(nodeData(ManifestKeyHolder.GetInt(552824))))
        End If
    End Sub

#End Region

#Region "Resize"
    ''' <summary>
    ''' Sizes one column so that the columns fill Panel2. It subtracts the other columns' widths and
    ''' a fixed margin from the panel width: three other columns when ColumnCount is 4, and four
    ''' otherwise. Errors, such as an unusable width, are ignored.
    ''' </summary>
    Private Sub ResizeTaxonomyColumns(sender As Object, e As EventArgs)
        Try
            If AppSettings.ColumnCount = 4 Then
                tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552832)).Width = SplitContainer3.Panel2.Width - tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552836)).Width - tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552840)).Width - tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552844)).Width - ManifestKeyHolder.GetInt(552848)
            Else
                tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552852)).Width = SplitContainer3.Panel2.Width - tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552856)).Width - tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552860)).Width - tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552864)).Width - tgv_Taxonomy.Columns(ManifestKeyHolder.GetInt(552868)).Width - ManifestKeyHolder.GetInt(552872)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Form Load"
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load

        ' SetYearCol runs before the resize handler and the timer are started.
        SetYearCol()
        AddHandler SplitContainer3.Panel2.Resize, AddressOf ResizeTaxonomyColumns
        Timer1.Enabled = True

        Dim NameOfEntity As String = AppSettings.ItemCount
        ' The label shows AppSettings.ItemCount converted to text.
        lbl_Monetory.Text = "Choose Monetary Unit : " & NameOfEntity & ""

    End Sub
#End Region

#Region "Do Work"
    ''' <summary>
    ''' DoWork runs off the UI thread, so InvokeRequired is normally True. BeginInvoke then queues
    ''' LoadTaxonomyTreeFromView on the UI thread and returns at once, which lets the worker finish
    ''' before the tree is loaded. Invoke is used only when this already runs on the UI thread, and
    ''' then it waits for the load.
    ''' </summary>
    Private Sub RunProcessInBackground(sender As Object, e As DoWorkEventArgs) Handles bkw_FillTree.DoWork
        If Me.InvokeRequired Then
            Dim result As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf LoadTaxonomyTreeFromView))
        Else
            Dim result As Object = Me.Invoke(New DoProcess(AddressOf LoadTaxonomyTreeFromView))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the Instance rows selected by a fixed filter. Each row gets its own
    ''' Try, so a failing row is skipped and the rest are still loaded.
    ''' </summary>
    Private Sub BuildTaxonomyTree()
        ' CreateDataTables must run before the loop, because each row adds a record to
        ' dt_taxonomy.
        CreateDataTables()
        tgv_Taxonomy.Nodes.Clear()
        NodeIndexPaths = New Hashtable
        CodeIndexPaths = New Hashtable
        ' IsLoadingTree stays True until the first root node has been expanded after the loop.
        IsLoadingTree = True
        Dim drInstance() As DataRow
        drInstance = AppSettings.ExportData.Tables("Instance").Select(ManifestDataHolder.GetString2(616429))
        For Each dr As DataRow In drInstance
            Try

                ' OutputBuilder is replaced for each row, so the file append below writes only
                ' text gathered while AddTaxonomyNodes2 processed that row.
                OutputBuilder = New StringBuilder
                Dim n1 = tgv_Taxonomy.Nodes.Add("")
                ' parent is always the grid's first root node, Nodes(0), not the node just added
                ' as n1.
                Dim parent = tgv_Taxonomy.Nodes(0)
                Dim tn As New TreeNode
                parent.Cells(0).Value = _rowCounter + 1
                ' _rowCounter is not reset here, so numbering in cell 0 and in dt_taxonomy
                ' continues from earlier loads.
                _rowCounter = _rowCounter + 1
                dt_taxonomy.Rows.Add(New Object() {_rowCounter, CDbl(dr.Item(ManifestDataHolder.GetString2(26016))), 0, CDbl(dr.Item(ManifestDataHolder.GetString2(128536))), dr.Item("ElementId"), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), 1, "", 0})

                ' The Tag list holds the row's first field at index 0. Index 1 holds either one of
                ' two fixed replacement strings, when the upper-cased field matches a fixed value,
                ' or the raw field value.
                parent.Tag = New ArrayList
                parent.Tag.Add(dr.Item(ManifestDataHolder.GetString2(26016)))
                If Convert.ToString(dr.Item(ManifestDataHolder.GetString2(218176))).Trim.ToUpper = ManifestDataHolder.GetString2(218199) Then
                    parent.Tag.Add(ManifestDataHolder.GetString2(218210))
                ElseIf Convert.ToString(dr.Item(ManifestDataHolder.GetString2(218176))).Trim.ToUpper = ManifestDataHolder.GetString2(218215) Then
                    parent.Tag.Add(ManifestDataHolder.GetString2(218228))
                Else
                    parent.Tag.Add(dr.Item(ManifestDataHolder.GetString2(218176)))
                End If
                ' An empty child node is added before AddTaxonomyNodes2 runs.
                parent.Nodes.Add(New TreeGridNode)

                Try
                    parent.Cells(ManifestKeyHolder.GetInt(553072)).Value = dr.Item("ElementId")
                Catch ex As Exception
                End Try

                parent.ImageIndex = 0

                AddTaxonomyNodes2(dr, parent, AppSettings.ExportData.Tables("Instance"), "", ManifestKeyHolder.GetInt(553080))

                ' The length is compared as text with a fixed string. When they differ, the
                ' builder's contents are appended to a file in the startup folder, which is opened
                ' in append mode and closed each time.
                If Convert.ToString(OutputBuilder.Length) <> ManifestDataHolder.GetString2(45514) Then
                    Dim writer As New StreamWriter(Application.StartupPath & ManifestDataHolder.GetString2(367907), True)
                    writer.WriteLine(OutputBuilder.ToString)
                    writer.Flush()
                    writer.Close()
                End If

            Catch ex As Exception
            End Try
        Next
        Try
            ' If no Instance row matched, Nodes(0) throws here. IsLoadingTree then stays True and
            ' the wait form stays open.
            Dim b As Boolean = tgv_Taxonomy.Nodes(0).Expand
            IsLoadingTree = False
            Application.DoEvents()
            AppSettings.WaitForm.Close()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Report Settings"
    ''' <summary>
    ''' Fetches a compressed table through _remoteServer, decodes it and reads its first row into
    ''' _entityName, ReportName, ExtraCode, ReportVersion, NatureOfReport, typofcashflow and the
    ''' year-of-operation check box. It returns a unit string chosen by AppSettings.ItemCount. The
    ''' result is Nothing when no case matches or when an exception occurs, and the exception is
    ''' shown in a message box.
    ''' </summary>
    Private Function LoadReportSettings() As String
        Dim strUnit As String
        Try
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, ManifestKeyHolder.GetInt(553104))
            Dim bytes() As Byte = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(12145), AppSettings.LastMessage)
            Dim dr As DataRow
            Dim tableIndex As Integer = ManifestKeyHolder.GetInt(553108)
            dr = DataSetCodec.DecompressDataTable(bytes, tableIndex).Rows(0)

            _entityName = Convert.ToString(dr.Item(ManifestDataHolder.GetString2(115968))).Trim
            ReportName = Convert.ToString(dr.Item(ManifestDataHolder.GetString2(3846))).Trim
            ExtraCode = Convert.ToString(dr.Item(ManifestDataHolder.GetString2(116062))).Trim
            ' Joins up to seven fields, skipping empty ones. Each of the first five non-empty
            ' fields is followed by a separator, the sixth has none, and the seventh gets a
            ' prefix. With only fields one and three set to "a" and "c", the result is "a",
            ' separator, "c", separator.
            ReportVersion = CStr(IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(91640))).Trim <> "", Convert.ToString(dr.Item(ManifestDataHolder.GetString2(91640))).Trim & ManifestDataHolder.GetString2(43338), "") &
                IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(91657))).Trim <> "", Convert.ToString(dr.Item(ManifestDataHolder.GetString2(91657))).Trim & ManifestDataHolder.GetString2(43338), "") &
                IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(87969))).Trim <> "", Convert.ToString(dr.Item(ManifestDataHolder.GetString2(87969))).Trim & ManifestDataHolder.GetString2(43338), "") &
                IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(87978))).Trim <> "", Convert.ToString(dr.Item(ManifestDataHolder.GetString2(87978))).Trim & ManifestDataHolder.GetString2(43338), "") &
                IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(87995))).Trim <> "", Convert.ToString(dr.Item(ManifestDataHolder.GetString2(87995))).Trim & ManifestDataHolder.GetString2(43338), "") &
                IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(88006))).Trim <> "", Convert.ToString(dr.Item(ManifestDataHolder.GetString2(88006))).Trim, "") &
                IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(102106))).Trim <> "", ManifestDataHolder.GetString2(81877) & Convert.ToString(dr.Item(ManifestDataHolder.GetString2(102106))).Trim, ""))
            PeriodCode = ManifestDataHolder.GetString2(616438)
            ' NatureOfReport is always one of two fixed strings: the first when the field equals
            ' it, otherwise the second.
            NatureOfReport = CStr(IIf(Convert.ToString(dr.Item(ManifestDataHolder.GetString2(116192))).Trim = ManifestDataHolder.GetString2(107292), ManifestDataHolder.GetString2(107292), ManifestDataHolder.GetString2(107313)))
            typofcashflow = Convert.ToString(dr.Item(ManifestDataHolder.GetString2(116163))).Trim
            ' The cash-flow type is blanked when it equals a fixed string, ignoring case.
            typofcashflow = CStr(IIf(typofcashflow.ToUpper.Trim = UCase(ManifestDataHolder.GetString2(115567)), "", typofcashflow))
            If Convert.ToString(dr.Item(ManifestDataHolder.GetString2(12206))).Trim = ManifestDataHolder.GetString2(12221) Then
                YearOfOperationCheck.Checked = True
            Else
                YearOfOperationCheck.Checked = False
            End If

            ' Two different ItemCount values map to the same unit string, and so do two later
            ' values.
            If AppSettings.ItemCount = ManifestKeyHolder.GetInt(553200) Or AppSettings.ItemCount = ManifestKeyHolder.GetInt(553204) Then
                strUnit = ManifestDataHolder.GetString2(78515)
            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(553208) Then
                strUnit = ManifestDataHolder.GetString2(78528)
            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(553212) Then
                strUnit = ManifestDataHolder.GetString2(78547)
            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(553216) Then
                strUnit = ManifestDataHolder.GetString2(78558)
            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(553220) Then
                strUnit = ManifestDataHolder.GetString2(78575)
            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(553224) Then
                strUnit = ManifestDataHolder.GetString2(78588)
            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(553228) Then
                strUnit = ManifestDataHolder.GetString2(78588)
            ElseIf AppSettings.ItemCount = ManifestKeyHolder.GetInt(553232) Then
                strUnit = ManifestDataHolder.GetString2(78605)
            End If
        Catch ex As Exception
            MsgBox(ManifestDataHolder.GetString2(616479) & ex.Message)
        End Try
        Return strUnit
    End Function
#End Region

#Region "Sum Amounts"
    ''' <summary>
    ''' Starts the total from the first matching row of one table, then adds the Value of every
    ''' matching Fact row, reading each value with Val. A base of "100" and facts "20" and "5" give
    ''' "125". When nothing matches, Nothing is returned.
    ''' </summary>
    Private Function SumAmountsForCode(ByVal code As String, ByVal suffix As String) As String
        Dim total As String
        Dim dr() As DataRow = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(12716) & CStr(code) & ManifestDataHolder.GetString2(21329) & suffix)
        If dr.Length > 0 Then
            total = Val(Convert.ToString(dr(0).Item(ManifestDataHolder.GetString2(19943))))
        End If
        dr = AppSettings.ExportData.Tables("Fact").Select(ManifestDataHolder.GetString2(12716) & CStr(code) & ManifestDataHolder.GetString2(21354) & suffix)
        If dr.Length > 0 Then
            For Each drFact As DataRow In dr
                ' Convert.ToString turns a Nothing total into "", and Val reads that as 0, so Fact
                ' rows still add up when there was no base row.
                total = Val(Convert.ToString(total)) + Val(Convert.ToString(drFact("Value")))
            Next
        End If
        Return total
    End Function
#End Region

End Class
