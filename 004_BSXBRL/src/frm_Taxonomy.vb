' Loads taxonomy element and domain tables from a remote server, shows the elements as a tree, and
' inserts a chosen element into an HTML editor. The checked radio button picks which taxonomy
' database suffix the connection string uses. SendOption then reloads through GetData, which
' rebuilds the tree with the recursive node builder. The DataSet dsTaxonomy is shared state:
' GetData replaces it and the tree builder reads tbl_Element from it, so data must be loaded
' before the tree is built. Releasing the mouse over the tree inserts the current node's first
' cell into the editor.
Imports AdvancedDataGridView
Imports App
Imports RemoteClass
Imports WebControlCS

Public Class frm_Taxonomy
    Dim Server As New RemoteServer
    Dim dsTaxonomy As New DataSet
    ''' <summary>
    ''' Starts with the "_Taxonomy" suffix, the same one rdb_SMES selects, until a radio button
    ''' changes it.
    ''' </summary>
    Dim Str_Connect_Taxonomy As String = StartUp.ConnectionMain(InvestConnect, Pjt_Name, "_Taxonomy")
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Public Sub SendOption()
        Call StartUp.SetCSSImages(1, 1)
        Call StartUp.WriteJS("parent.OptionBuy(0);")
        Call GetData()
        Call StartUp.WriteJS("ShowLoading(0);", 0, 0)
        Call tgv_Taxonomy_NodeClick()
        Call StartUp.SetCSSImages()
    End Sub
    ''' <summary>
    ''' If no button is checked, the previous connection string is kept.
    ''' </summary>
    Private Sub SetConnectTaxonomy()
        If rdb_CI.Checked = True Then
            Str_Connect_Taxonomy = StartUp.ConnectionMain(InvestConnect, Pjt_Name, "_Taxonomy_CI")
        ElseIf rdb_INDAS.Checked = True Then
            Str_Connect_Taxonomy = StartUp.ConnectionMain(InvestConnect, Pjt_Name, "_Taxonomy_IND")
        ElseIf rdb_FULL.Checked = True Then
            Str_Connect_Taxonomy = StartUp.ConnectionMain(InvestConnect, Pjt_Name, "_Taxonomy_FULL")
        ElseIf rdb_SMES.Checked = True Then
            Str_Connect_Taxonomy = StartUp.ConnectionMain(InvestConnect, Pjt_Name, "_Taxonomy")
        End If
    End Sub
    Public Sub GetData()
        Call SetConnectTaxonomy()
        Server.InitialiseConn(AppSettings.Connection, Str_Connect_Taxonomy, Pjt_Name, StartUp.CompressLV)
        dsTaxonomy = New DataSet
        ' Each table is decompressed and then named by indexing the last table added, so the names
        ' depend on the order of the Add calls.
        dsTaxonomy.Tables.Add(DataSetCodec.DecompressDataTable(Server.GetDataTableNew(AppSettings.Connection, "Select * From tbl_Element", AppSettings.ConnectionStatus), 0))
        dsTaxonomy.Tables(dsTaxonomy.Tables.Count - 1).TableName = "tbl_Element"
        dsTaxonomy.Tables.Add(DataSetCodec.DecompressDataTable(Server.GetDataTableNew(AppSettings.Connection, "Select Dom_ID, Dom_Label From tbl_Domain", AppSettings.ConnectionStatus), 0))
        dsTaxonomy.Tables(dsTaxonomy.Tables.Count - 1).TableName = "tbl_Domain"
        Call tgv_Taxonomy_NodeClick()
    End Sub
    ''' <summary>
    ''' Runs both when a button is unchecked and when one is checked. The Checked test means only
    ''' the newly checked button triggers SendOption, so one change of selection reloads once. A
    ''' caption not listed here does nothing.
    ''' </summary>
    Private Sub rdb_Taxonomy(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_INDAS.CheckedChanged, rdb_FULL.CheckedChanged, rdb_SMES.CheckedChanged, rdb_CI.CheckedChanged
        Dim Str As String = CType(sender, RadioButton).Text
        Select Case Str
            Case "บังบัญชี CI 202562"
                If rdb_CI.Checked = True Then
                    SendOption()
                End If
            Case "บริษัทจดทะเบียน"
                If rdb_FULL.Checked = True Then
                    SendOption()
                End If
            Case "IND AS/IFRS หลายนิติ"
                If rdb_INDAS.Checked = True Then
                    SendOption()
                End If
            Case "บริษัทขนาดเล็ก"
                If rdb_SMES.Checked = True Then
                    SendOption()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' With no node, clears the tree and loads rows whose parent is 0 as roots. Otherwise it uses
    ''' the node's ElementNode Id as the parent. Each child gets a Tag with its labels, id and data
    ''' type and is then recursed into, so the whole hierarchy is built in one call. For example, a
    ''' node with Id 5 receives every row whose Ele_Parent is 5.
    ''' </summary>
    Private Sub tgv_Taxonomy_NodeClick(Optional ByVal CurNode As TreeGridNode = Nothing)
        Dim iParent As Integer = 0
        If CurNode Is Nothing Then
            tgv_Taxonomy.Nodes.Clear()
        Else
            iParent = CType(CurNode.Tag, ElementNode).Id
        End If
        Dim Rows() As DataRow = dsTaxonomy.Tables("tbl_Element").Select("Ele_Parent = " & StartUp.CheckIDRow(iParent))
        For iRow As Integer = 0 To Rows.Length - 1
            Dim currentNode As TreeGridNode
            If iParent = 0 Then
                currentNode = tgv_Taxonomy.Nodes.Add(String.Concat(Rows(iRow).Item("Ele_DisplayLabel")))
            Else
                currentNode = CurNode.Nodes.Add(String.Concat(Rows(iRow).Item("Ele_DisplayLabel")))
            End If
            currentNode.Tag = New ElementNode()
            CType(currentNode.Tag, ElementNode).DisplayName = String.Concat(Rows(iRow).Item("Ele_DisplayLabel"))
            CType(currentNode.Tag, ElementNode).LabelName = String.Concat(Rows(iRow).Item("Ele_StandardLabel"))
            ' Ele_ID must be numeric text, or CInt throws.
            CType(currentNode.Tag, ElementNode).Id = CInt(String.Concat(Rows(iRow).Item("Ele_ID")))
            CType(currentNode.Tag, ElementNode).DataType = String.Concat(Rows(iRow).Item("Ele_DataType"))
            Call tgv_Taxonomy_NodeClick(currentNode)
        Next
        If iParent = 0 Then
            ' Only the outermost call expands the first top-level node.
            Dim b As Boolean = tgv_Taxonomy.Nodes(0).Expand()
        End If
    End Sub
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Also clears the registry's reference so the closed form is not reused.
        Dispose(True)
        FormRegistry.TagMdiForm = Nothing
    End Sub

    Private Sub tgv_Taxonomy_MouseUp(sender As Object, e As MouseEventArgs) Handles tgv_Taxonomy.MouseUp
        Try
            ' Takes the current selection range from the browser control hosted inside the HTML
            ' editor.
            Dim r As mshtml.IHTMLTxtRange = CType(CType(CType(AppSettings.HtmlPreview.htmEd.Controls(0), WebBrowser).Document.DomDocument, mshtml.HTMLDocument).selection.createRange, mshtml.IHTMLTxtRange)
            ' Inserts a text input whose value is the node text wrapped in angle brackets,
            ' followed by the selected HTML. Any exception raised here is ignored.
            Call RichTextBoxExtensions.InsertHtml(AppSettings.HtmlPreview.htmEd, "<input style=""margin-bottom: 2px; min-height: 19px; max-height: 19px;"" type=""text"" value=""<" & tgv_Taxonomy.CurrentNode.Cells(0).Value & ">"">" & r.htmlText & "")
        Catch ex As Exception
        End Try
    End Sub
End Class
