' Lists taxonomy note items from a supplied dataset in a ListView and lets the user edit each
' item's stored content in an embedded Word document. SendOption hands in the dataset and builds
' the list, and the search box narrows it by calling SearchTaxo again. Double-clicking an item
' first writes back the item that was open before (through Save1), then clears Word and pastes in
' the new item's stored content. Saving exports Word to RTF, renders that file to HTML in a
' WebBrowser, and passes the HTML to NotesTaggingForm.SaveData. S_path_old and lstItm carry the
' currently open item between these handlers.
Imports BSXBRL.frm_NotesTagging
Imports System.Collections
Imports WebControl
Imports App
Public Class frm_TaxonomyLeft
    ''' <summary>
    ''' Set only by SendOption, so that call must come before SearchTaxo runs; otherwise reading its
    ''' tables throws outside any Try.
    ''' </summary>
    Private ds As System.Data.DataSet
    Dim rsrMRAutomation As New RemoteClass.RemoteServer

    ''' <summary>
    ''' Text of the item last opened by double-click, or empty before the first one.
    ''' </summary>
    Dim S_path_old As String = ""
    Dim S_path_new As String = ""
    ''' <summary>
    ''' Item whose content is currently in Word; Save1 writes back to it before another item is
    ''' opened.
    ''' </summary>
    Dim lstItm As ListViewItem
    ''' <summary>
    ''' Last filter applied. It starts as a value the search box never sends, so the first call with
    ''' an empty filter still builds the list.
    ''' </summary>
    Dim ls_Filter As String = "AccountListing"
    Public Sub SendOption(ByVal ds As DataSet)
        Me.ds = ds

        SearchTaxo()
    End Sub
    ''' <summary>
    ''' Rebuilds the list only when the filter changes, so repeated calls with the same text do
    ''' nothing. Each row's Tag is an ArrayList laid out as ChildID, DataID_Level,
    ''' FLCategories_Finance, Dr/Cr or the raw BalanceType, an empty string and, when found,
    ''' NoteText. Sub-item 2 holds the stored content that gets pasted into Word.
    ''' </summary>
    Private Sub SearchTaxo(Optional ByVal searchText As String = "")
        If Not ls_Filter = searchText Then
            ls_Filter = searchText
            Dim arr_TaxonomyExist As New ArrayList
            Dim dv_TaxoCat = ds.Tables("AccountListing").DefaultView
            ' Taxonomy type codes present in AccountListing, used below to decide which static
            ' rows are shown.
            Dim DT_Taxo As DataTable = dv_TaxoCat.ToTable(False, "TaxonomyTypeCd")
            lst_Taxonomy.Items.Clear()
            For Each dr As DataRow In ds.Tables("FOStaticData").Select("dvf_FinancialLineItemTag")
                ' Any failure on a row, such as a DBNull that CStr cannot convert, silently skips
                ' that row only.
                Try
                    ' Drops the first two characters, then everything up to and including the
                    ' first underscore. For "ABX_Cash", Substring(2) gives "X_Cash" and the second
                    ' step gives "Cash". Without an underscore, IndexOf returns -1, so the string
                    ' is kept whole.
                    Dim strDataID_Level As String = CStr(dr("DataID_Level")).Substring(2)
                    strDataID_Level = strDataID_Level.Substring(strDataID_Level.IndexOf("_") + 1)
                    ' A row qualifies if its type code is listed in AccountListing, its PrevLevel
                    ' is zero, or it is flagged as disclosure relevant, and its parent is not
                    ' already in arr_TaxonomyExist.
                    If (DT_Taxo.Select("TaxonomyTypeCd = '" & strDataID_Level & "'").Length > 0 _
                Or Val(CStr(dr("PrevLevel"))) = 0 _
                Or Trim(CStr(dr("DisclosureRelevant"))) = "1") _
                And arr_TaxonomyExist.Contains(CStr(dr("ParentDataID_Level"))) = False Then
                        Dim Main_DataID As String = Replace(Replace(CStr(dr("ParentDataID_Level")), "-->", ""), "->", "")
                        Dim LSI As ListViewItem = New ListViewItem(Main_DataID.ToString)
                        Dim myInt As Integer = arr_TaxonomyExist.IndexOf(CStr(dr("ParentDataID_Level")))
                        Dim itm As ListViewItem.ListViewSubItem = LSI.SubItems.Add(CStr(dr("FLLabelName_Finance")).ToString)
                        LSI.Tag = New ArrayList
                        LSI.Tag.Add(dr("ChildID"))
                        Dim StrDataID As String = CStr(dr("DataID_Level"))
                        ' A StartBalance row with a non-empty DimensionConceptName replaces the
                        ' display text. Otherwise the axis, member and title markers are stripped
                        ' from the parent label.
                        If ds.Tables("TaxonomyMasterList_StartBalance").Select("DataID_Level = '" & StrDataID & "'").Length > 0 Then
                            Dim dr_MA As DataRow = ds.Tables("TaxonomyMasterList_StartBalance").Select("DataID_Level = '" & StrDataID & "'")(0)
                            If CStr(dr_MA("DimensionConceptName")).ToString <> "" Then
                                LSI.Text = CStr(dr_MA("DimensionConceptName")).ToString
                            Else
                                LSI.Text = Replace(Replace(Replace(Replace(Replace(LSI.Text.ToString, "[Axis]", ""), "[Member]", ""), " ~ ", ""), "Main_Title", ""), "-->", "")
                            End If
                        Else
                            LSI.Text = Replace(Replace(Replace(Replace(Replace(CStr(LSI.Text).ToString, "[Axis]", ""), "[Member]", ""), " ~ ", ""), "Main_Title", ""), "-->", "")
                        End If

                        ' Case-sensitive substring match on the trimmed display text. Rows that
                        ' fail it are dropped before they reach the list.
                        If searchText.ToString <> "" Then
                            If Not Trim(LSI.Text.ToString).Contains(Trim(searchText).ToString) Then
                                Continue For
                            End If
                        End If

                        ' If this block fails part way, the Tag ends up shorter, and the Tag(2)
                        ' lookup below throws inside its own Try.
                        Try
                            LSI.Tag.Add(StrDataID)
                            LSI.Tag.Add(dr("FLCategories_Finance"))
                            If Trim(CStr(dr("BalanceType")).ToString) = "Debit" Then
                                LSI.Tag.Add("Dr")
                            ElseIf Trim(CStr(dr("BalanceType")).ToString) = "Credit" Then
                                LSI.Tag.Add("Cr")
                            Else
                                LSI.Tag.Add(dr("BalanceType"))
                            End If
                        Catch ex As Exception
                        End Try
                        ' Placeholder slot that keeps any later NoteText at a fixed position in
                        ' the Tag.
                        LSI.Tag.Add("")

                        Try
                            ' Added before the lookup so that SubItems(2) exists, empty, even when
                            ' no SecondLevel row matches.
                            LSI.SubItems.Add("")
                            ' Looks up the category stored in Tag(2) for the default date format.
                            ' The BGColor column becomes the content shown in Word.
                            If ds.Tables("SecondLevel").Select("LongName = '" & CStr(LSI.Tag(2)) & "' AND DateFormat = " & AppSettings.DefaultDateFormat).Length > 0 Then
                                Dim dr_SubCatRow As DataRow = ds.Tables("SecondLevel").Select("LongName = '" & CStr(LSI.Tag(2)) & "' AND DateFormat = " & AppSettings.DefaultDateFormat)(0)
                                LSI.SubItems(2).Text = CStr(dr_SubCatRow("BGColor")).ToString
                                LSI.Tag.Add(CStr(dr_SubCatRow("NoteText")).ToString)
                            End If
                        Catch ex As Exception
                        End Try
                        lst_Taxonomy.Items.Add(LSI)
                    End If
                Catch ex As Exception
                End Try
            Next

        End If
    End Sub
    Private Sub lst_Taxonomy_ItemSelectionChanged(ByVal sender As Object, ByVal e As ListViewItemSelectionChangedEventArgs) Handles lst_Taxonomy.ItemSelectionChanged

    End Sub
    Private Sub lst_Taxonomy_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Taxonomy.MouseDoubleClick
        Try
            If lst_Taxonomy.SelectedItems.Count > 0 Then
                ' On the first open, only the item is remembered. Switching to a different item
                ' saves the previous one first. Double-clicking the item already open leaves Word
                ' untouched.
                Select Case True
                    Case S_path_old = ""
                        S_path_old = lst_Taxonomy.SelectedItems(0).Text
                        lstItm = lst_Taxonomy.SelectedItems(0)
                    Case S_path_old <> lst_Taxonomy.SelectedItems(0).Text
                        Save1()
                        S_path_old = lst_Taxonomy.SelectedItems(0).Text
                        lstItm = lst_Taxonomy.SelectedItems(0)
                    Case Else
                        S_path_old = lst_Taxonomy.SelectedItems(0).Text
                        lstItm = lst_Taxonomy.SelectedItems(0)
                        Exit Sub
                End Select

                ' Each section's range is emptied so the document is blank before new content
                ' arrives.
                Dim doc As Word.Document = CType(FormRegistry.MainWordForm.AxFramerControl1.ActiveDocument, Word.Document)
                Dim sc As Word.Section
                For Each sc In doc.Sections
                    Dim so As Object = System.Reflection.Missing.Value
                    Dim mk As Object = System.Reflection.Missing.Value
                    sc.Range.Delete(so, mk)
                Next sc
                FormRegistry.MainWordForm.ParentForm.Text = lst_Taxonomy.SelectedItems(0).Text

                ' Items without stored content leave Word empty. Content goes in through the
                ' clipboard, so anything the user had copied is overwritten.
                If lst_Taxonomy.SelectedItems(0).SubItems(2).Text <> "" Then
                    WebControlCS.cls_ClipBoard.CopyToClipboard(lst_Taxonomy.SelectedItems(0).SubItems(2).Text)

                    Dim sc1 As Word.Section
                    For Each sc1 In doc.Sections
                        Dim mk As Object = System.Reflection.Missing.Value
                        Dim so As Object = System.Reflection.Missing.Value
                        sc1.Range.Delete(mk, so)
                    Next

                    ' The framer control needs focus before the paste into the whole document
                    ' range. Afterwards, tables are fitted to the window and focus goes back to
                    ' the list.
                    Dim iss_Accesible As Boolean = FormRegistry.MainWordForm.AxFramerControl1.Focus()
                    Try
                        With doc
                            Dim so As Object = System.Reflection.Missing.Value
                            Dim mk As Object = System.Reflection.Missing.Value
                            .Range(so, mk).Paste()
                        End With

                        Dim sc2 As Word.Table
                        For Each sc2 In doc.Tables
                            sc2.AllowAutoFit = True
                            sc2.AutoFitBehavior(Word.WdAutoFitBehavior.wdAutoFitWindow)
                        Next
                    Catch ex As Exception
                    End Try

                    Dim b1 As Boolean = lst_Taxonomy.Focus()
                End If
            End If
        Catch ex As Exception
            ' Any failure while switching leaves a fresh blank document instead of partial
            ' content.
            FormRegistry.MainWordForm.OpenBlankDoc()
        End Try
        Try
            ' Forces print layout after every double-click, whether or not loading succeeded.
            CType(FormRegistry.MainWordForm.AxFramerControl1.ActiveDocument, Word.Document).Application.ActiveWindow.ActivePane.View.Type = Word.WdViewType.wdPrintView
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Returns the document as HTML, an empty string when it has no visible text, or a fixed error
    ''' message that both callers compare against literally.
    ''' </summary>
    Private Function Save() As String

        Try
            Dim doc As Word.Document = CType(FormRegistry.MainWordForm.AxFramerControl1.ActiveDocument, Word.Document)
            ' Every save overwrites the same RTF file in the startup folder.
            Dim filePath As Object = Application.StartupPath & "\Notes.rtf"
            Dim FileFormat As Object = Word.WdSaveFormat.wdFormatRTF
            doc.SaveAs(filePath, FileFormat)
            WebBrowser1.Navigate(Application.StartupPath & "\Notes.rtf")
            Dim rcs As System.Windows.Forms.WebBrowserReadyState
            ' Pumps the message loop until the browser has finished loading the file, so the body
            ' read below holds the new content.
            Do
                Application.DoEvents()
                rcs = WebBrowser1.ReadyState
            Loop Until rcs = System.Windows.Forms.WebBrowserReadyState.Complete
            Select Case True
                Case WebBrowser1.Document.Body.InnerText.ToString = ""

                    Return ""
                Case Else
                    Return WebBrowser1.Document.Body.InnerHtml
            End Select
        Catch ex As Exception
            Return "There is some error in save the taxonomy."
        End Try
    End Function
    ''' <summary>
    ''' Fetches a fresh SecondLevel table from the remote server. The old table is removed first
    ''' because a DataSet cannot hold two tables with the same name.
    ''' </summary>
    Private Sub Saving(Optional ByRef CN As OleDbConnection = Nothing)
        Dim dt As DataTable = New DataTable
        rsrMRAutomation.GetDataTable(AppSettings.ReportSubtitle, "TaxonomyMasterList", AppSettings.LastMessage, dt, "SecondLevel")
        ds.Tables.Remove("SecondLevel")
        ds.Tables.Add(dt)
        ds.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Saves the item currently selected in the list. If nothing is selected, SelectedItems(0)
    ''' throws after Save has run, and the exception is swallowed with no message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim Data As String = Save()
            Select Case True
                Case Data = "There is some error in save the taxonomy."
                    Dim DR As System.Windows.Forms.DialogResult = MessageBox.Show("Please select taxonomy.")
                    Exit Sub
                ' Unchanged content skips SaveData and the success message.
                Case Data = lst_Taxonomy.SelectedItems(0).SubItems(2).Text
                    Exit Sub
            End Select

            ' Tag(0) is the row's ChildID. The list copy of the content changes only when SaveData
            ' reports success.
            If FormRegistry.NotesTaggingForm.SaveData(CStr(lst_Taxonomy.SelectedItems(0).Tag(0)), Data) Then
                lst_Taxonomy.SelectedItems(0).SubItems(2).Text = Data
            End If
            Dim DR1 As System.Windows.Forms.DialogResult = MessageBox.Show("Taxonomy saved successfully.")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same as Button1_Click, but it targets lstItm, the item open before the switch, and shows no
    ''' success message.
    ''' </summary>
    Private Sub Save1()
        Try
            Dim Data As String = Save()
            Select Case True
                Case Data = "There is some error in save the taxonomy."
                    Dim DR As System.Windows.Forms.DialogResult = MessageBox.Show("Please select taxonomy.")
                    Exit Sub
                Case Data = lstItm.SubItems(2).Text
                    Exit Sub
            End Select

            If FormRegistry.NotesTaggingForm.SaveData(CStr(lstItm.Tag(0)), Data) Then
                lstItm.SubItems(2).Text = Data
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub frm_TaxonomyLeft_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose(True)
    End Sub

    ''' <summary>
    ''' A blank document is opened whenever visibility changes after the list has been filled, so
    ''' stale content does not stay in Word.
    ''' </summary>
    Private Sub frm_TaxonomyLeft_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If lst_Taxonomy.Items.Count > 0 Then
            FormRegistry.MainWordForm.OpenBlankDoc()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FormRegistry.NotesTaggingForm.Close()
    End Sub

    ''' <summary>
    ''' The Try covers a list that has no columns yet.
    ''' </summary>
    Private Sub lst_Taxonomy_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Taxonomy.Resize
        Try
            lst_Taxonomy.Columns(0).Width = lst_Taxonomy.Width - 10
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' "Search ..." is placeholder text. It is cleared on entry and restored on leave when the box
    ''' is empty.
    ''' </summary>
    Private Sub WebTextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebTextBox1.Enter
        If Trim(WebTextBox1.Text.ToString) = "Search ..." Then
            WebTextBox1.Text = ""
        End If
        WebTextBox1.ForeColor = Color.Black
    End Sub

    Private Sub WebTextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebTextBox1.Leave
        If Trim(WebTextBox1.Text.ToString) = "Search ..." _
        Or Trim(WebTextBox1.Text.ToString) = "" Then
            WebTextBox1.Text = "Search ..."
            WebTextBox1.ForeColor = Color.DarkGray
        End If
    End Sub

    ''' <summary>
    ''' Placeholder text never filters. Fewer than three characters, untrimmed, restores the full
    ''' list. Typing "Ca" calls SearchTaxo with an empty filter, and "Cas" filters on "Cas".
    ''' </summary>
    Private Sub WebTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebTextBox1.TextChanged
        If Trim(WebTextBox1.Text.ToString) <> "Search ..." Then
            If Len(WebTextBox1.Text.ToString) >= 3 Then
                SearchTaxo(WebTextBox1.Text)
            Else
                SearchTaxo()
            End If
        End If
    End Sub
End Class
