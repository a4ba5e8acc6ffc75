Imports System.Data.OleDb
Imports System.Reflection
Imports AdvancedDataGridView
Imports Aucent.MAX.AXE.XBRLParser
Imports WebControlCS
Imports App

Public Class Form1

    ''' <summary>
    ''' The taxonomy that the load handler fills and that CheckTaxonomy walks to build the grid; if
    ''' loading throws, this stays the freshly created, unparsed instance.
    ''' </summary>
    Private oTaxonomy As Taxonomy
    ''' <summary>
    ''' Set by CheckTaxonomy for each top-level taxonomy node before that node's subtree is built,
    ''' and copied by GetItems into every row of that subtree, so all rows under one top-level node
    ''' carry the same value.
    ''' </summary>
    Private FullPath As String = ""
    ''' <summary>
    ''' Counts rows added while building the grid; reset when a combo choice rebuilds it, and later
    ''' used by btnSaveExcel_Click as the progress display's maximum.
    ''' </summary>
    Private gNodeCount As Integer
    ''' <summary>
    ''' Shared by every database call in this form; most call sites re-run InitialiseConn with the
    ''' current AppSettings just before executing.
    ''' </summary>
    Private remote As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Private oReader As OleDbDataReader
    Private oTestInstance As Aucent.MAX.AXE.XBRLParser.TestInstance.TestInstance
    Private lstNode As ArrayList = New ArrayList
    ''' <summary>
    ''' Kept between GetItems calls rather than reset per row: a row whose element name does not
    ''' match the stored name leaves the previous value in place, so later rows inherit the last
    ''' value set, in depth-first order, until GetItems clears it.
    ''' </summary>
    Private PathStr As String = ""
    ''' <summary>
    ''' Holds the tree path of the row GetItems is currently filling; reassigned on every call.
    ''' </summary>
    Private sRole As String = ""
    ''' <summary>
    ''' UpdateToBalanceSheet reads parameters from this command by name, so they must already exist;
    ''' looking up a missing name in an OleDbParameterCollection throws.
    ''' </summary>
    Private CmdItem As OleDbCommand = New OleDbCommand
    ''' <summary>
    ''' UpdateValueItems reads parameters from this command by name, so they must already exist
    ''' before it runs.
    ''' </summary>
    Private CmdValue As OleDbCommand = New OleDbCommand
    ''' <summary>
    ''' Two-level map used by GetContextId: outer key to an inner Hashtable of sub-key to generated
    ''' id. It must be assigned before UpdateValueItems runs.
    ''' </summary>
    Private htContexts As Hashtable
    ''' <summary>
    ''' Source data read by CheckValueItem; it must be filled before the balance sheet and value
    ''' update methods run.
    ''' </summary>
    Private dsTaxonomy As DataSet
    Private Shared lstItemNode_Contexts As ArrayList = New ArrayList
    Private Shared lstItemNode_Units As ArrayList = New ArrayList
    Private Shared Totallanguage As Integer = ManifestKeyHolder.GetInt(485032)

#Region "List in taxonomy"

    ''' <summary>
    ''' Lets the user choose a spreadsheet file, opens it through OLE DB with a connection string
    ''' built around the path, reads one table name from the schema list and returns that table's
    ''' rows. Returns Nothing when no file is chosen, or when anything fails after the error has
    ''' been shown, so callers must check for Nothing.
    ''' </summary>
    Private Function GetFileTaxonomy() As DataTable
        Dim sourcePath As String
        Dim openFileDlg As OpenFileDialog = New OpenFileDialog
        openFileDlg.Title = ManifestDataHolder.GetString2(563640)
        openFileDlg.Filter = ManifestDataHolder.GetString2(219130)
        Dim chosenOption As System.Windows.Forms.DialogResult = openFileDlg.ShowDialog
        ' A cancelled dialog leaves FileName empty, so only a chosen file gets past this test; the
        ' dialog result itself is not consulted.
        If String.Compare(openFileDlg.FileName, "", ManifestKeyHolder.GetInt(484076) <> 0) <> 0 Then
            Try
                sourcePath = openFileDlg.FileName
                Dim command As OleDbCommand = New OleDbCommand
                Dim adapter As OleDbDataAdapter = New OleDbDataAdapter
                Dim connstring As String = ManifestDataHolder.GetString2(563685) & sourcePath & ManifestDataHolder.GetString2(563778)
                Using conn As OleDbConnection = New OleDbConnection(connstring)
                conn.Open()
                ' Lists the workbook's tables; the row picked from this list on the next line must
                ' exist, or the indexer throws and the Catch reports it.
                Dim schemaTable As DataTable = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)

                Dim Sheet1 As String = CStr(schemaTable.Rows(ManifestKeyHolder.GetInt(484080))(ManifestDataHolder.GetString2(437255)))

                Dim dt As DataTable = New DataTable
                command = New OleDbCommand(ManifestDataHolder.GetString2(437276) & Sheet1 & ManifestDataHolder.GetString2(26361), conn)
                adapter.SelectCommand = command
                ' Closing here does not stop Fill below: a data adapter opens a closed connection
                ' itself for the fill and closes it again afterwards, so the read still goes
                ' through conn inside the Using block.
                conn.Close()

                ' Returning inside Using still disposes the connection before the caller gets the
                ' table.
                Dim result As Integer = adapter.Fill(dt)
                Return dt
                End Using

            Catch ex As Exception
                ' Shows a prefix text plus the formatted exception, then falls through to return
                ' Nothing.
                SessionState.ShowError(ManifestDataHolder.GetString2(563845) & ExceptionFormatter.FormatMessage(ex))
            End Try
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Runs when the form loads, since it handles MyBase.Load: asks for a taxonomy file, loads and
    ''' parses it into oTaxonomy, passes one internal Hashtable of the taxonomy to
    ''' UtilHelper.ParseTx, then fills the combo. Picking a combo entry afterwards triggers
    ''' CheckTaxonomy, which builds the grid from the loaded taxonomy.
    ''' </summary>
    Private Sub btnImportTaxonomy_Click(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oTaxonomy = New Taxonomy
            Dim nodeCount As Integer = ManifestKeyHolder.GetInt(484084)
            Dim openFileDlg As OpenFileDialog = New OpenFileDialog
            Dim sFilePath As String = ""

            ' Only a dialog result equal to the looked-up integer continues; any other result
            ' leaves the form without combo items.
            If openFileDlg.ShowDialog = ManifestKeyHolder.GetInt(484088) Then

                sFilePath = openFileDlg.FileName

                Try
                    ' Load must run before Parse because both work on the same oTaxonomy and share
                    ' nodeCount; their Boolean results are not checked, so only an exception stops
                    ' the sequence.
                    Dim prhs As Boolean = TaxonomyLoader.Load(oTaxonomy, sFilePath, nodeCount)
                    Dim ts As Boolean = TaxonomyParser.Parse(oTaxonomy, nodeCount)

                    ' Reads the taxonomy's fields by reflection with the looked-up binding flags;
                    ' Single throws when zero or several fields match the stored name, and the
                    ' Catch then shows the error and exits before the combo is filled.
                    Dim hashFields As FieldInfo() = oTaxonomy.GetType().GetFields(CType(ManifestKeyHolder.GetInt(484092), BindingFlags))
                    UtilHelper.ParseTx(CType(hashFields.Single(Function(fi As FieldInfo) String.Compare(fi.Name, ManifestDataHolder.GetString2(806260), ManifestKeyHolder.GetInt(765364) <> 0) = ManifestKeyHolder.GetInt(765368)).GetValue(oTaxonomy), Hashtable))
                Catch ex As Exception
                    SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
                    Exit Sub
                End Try

                Dim taxonomyFields As FieldInfo() = oTaxonomy.GetType().GetFields(CType(ManifestKeyHolder.GetInt(484096), BindingFlags))
                Dim taxonomyFileField As FieldInfo = taxonomyFields.Single(Function(fi As FieldInfo) String.Compare(fi.Name, ManifestDataHolder.GetString2(806260), ManifestKeyHolder.GetInt(765372) <> 0) = ManifestKeyHolder.GetInt(765376))

                ' The combo is filled only after loading succeeds, so any selection, which
                ' triggers CheckTaxonomy, finds oTaxonomy already parsed.
                LoadComboItems()

                Dim taxoArr As ArrayList = New ArrayList
                Dim taxoList As ArrayList = TaxonomyListReader.GetList(oTaxonomy, ManifestKeyHolder.GetInt(484100) <> 0)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the combo's two entries from stored strings. CheckTaxonomy, GetItems, SaveTaxonomy
    ''' and InsertChildNodeIntoTable branch on the normalized text of the selected entry, so these
    ''' texts must keep matching the strings those comparisons use. A failure is ignored, leaving
    ''' the combo as far as it got.
    ''' </summary>
    Private Sub LoadComboItems()
        Try
            WebCombo1.Items.Clear()
            Dim iFirst As Integer = WebCombo1.Items.Add(ManifestDataHolder.GetString2(20559))
            Dim iSecond As Integer = WebCombo1.Items.Add(ManifestDataHolder.GetString2(82950))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the cells of one grid row from one taxonomy node: id parts, description, period, item
    ''' type, balance, an XML attribute and the element name come from the node, one cell is copied
    ''' from the parent row, and the shared FullPath, the computed item-type text and PathStr are
    ''' written last. The row must already have a parent row, because the parent's cell is read.
    ''' </summary>
    Private Sub GetItems(ByVal node As TreeGridNode, ByVal namenode As Node)
        Dim ItemTypes As String
        Try
            ItemTypes = ""
            ' Only nodes whose element name equals the stored name start a new PathStr and get a
            ' computed ItemTypes; other nodes keep ItemTypes empty and reuse whatever PathStr an
            ' earlier call left.
            If String.Compare(ElementNameReader.GetName(NodeElementReader.GetElement(namenode)), ManifestDataHolder.GetString2(80685), ManifestKeyHolder.GetInt(484104) <> 0) = 0 Then
                PathStr = StringReplacer.Replace(NodeLabelReader.GetLabel(namenode), ManifestDataHolder.GetString2(340287), ManifestDataHolder.GetString2(75870))

                'build item types
                If UtilHelper.GetChildNodes(namenode).Count = ManifestKeyHolder.GetInt(484108) And If(ElementNodeChecker.IsElementNode(CType(UtilHelper.GetChildNodes(namenode)(ManifestKeyHolder.GetInt(484112)), Node)), 1, 0) = ManifestKeyHolder.GetInt(484116) Then
                    ' The test above uses And, which evaluates both sides, so the child at the
                    ' looked-up index is read even when the count test fails; an index past the
                    ' end throws and the Catch reports it, leaving the rest of this row unfilled.
                    ItemTypes = ManifestDataHolder.GetString2(13180)
                Else
                    ' Default when the first test fails; the loop replaces it with a third value
                    ' as soon as it meets a child that is not an element node, so one such child
                    ' is enough.
                    ItemTypes = ManifestDataHolder.GetString2(330569)
                    For Each child As Node In UtilHelper.GetChildNodes(namenode)
                        If Not ElementNodeChecker.IsElementNode(child) Then
                            ItemTypes = ManifestDataHolder.GetString2(312059)
                            Exit For
                        End If
                    Next
                End If
            End If

            Dim sId As String = NodeIdReader.GetId(namenode)
            ' Splits the id at the first occurrence of the stored separator: this cell gets the
            ' text before it, starting at a looked-up offset, and a later cell gets the text after
            ' it. An id without the separator gives IndexOf = -1, Substring throws, the Catch
            ' shows the error and the remaining cells of this row stay unset.
            node.Cells(ManifestKeyHolder.GetInt(484120)).Value = sId.Substring(ManifestKeyHolder.GetInt(484124), NodeIdReader.GetId(namenode).IndexOf(ManifestDataHolder.GetString2(59025)))
            node.Cells(ManifestKeyHolder.GetInt(484128)).Value = NodeDescriber.GetDescription(namenode)
            ' Starts after the separator position plus a looked-up offset; a start past the end of
            ' the id throws the same way.
            node.Cells(ManifestKeyHolder.GetInt(484132)).Value = NodeIdReader.GetId(namenode).Substring(NodeIdReader.GetId(namenode).IndexOf(ManifestDataHolder.GetString2(59025)) + ManifestKeyHolder.GetInt(484136))
            node.Cells(ManifestKeyHolder.GetInt(484140)).Value = NodePeriodReader.GetPeriod(namenode)
            node.Cells(ManifestKeyHolder.GetInt(484144)).Value = NodeItemTypeReader.GetItemType(namenode)
            node.Cells(ManifestKeyHolder.GetInt(484148)).Value = ElementBalanceReader.GetBalance(NodeElementReader.GetElement(namenode))

            ' The path separator depends on AppSettings.Encoding: when it matches the stored text,
            ' that same text joins the path segments; otherwise segments are joined with nothing
            ' between them.
            If String.Compare(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(484152) <> 0) = 0 Then
                sRole = TreeGridView1.FullPath(node, ManifestDataHolder.GetString2(21578))
            Else
                sRole = TreeGridView1.FullPath(node, "")
            End If

            ' Applies six replacements in a fixed order; the last two map different texts to the
            ' same result, and because each step works on the previous step's output, an earlier
            ' replacement can produce text a later one matches, so reordering changes the result.
            ' GetChildNode applies the identical chain to row labels.
            node.Cells(ManifestKeyHolder.GetInt(484156)).Value = StringReplacer.Replace(
                StringReplacer.Replace(
                    StringReplacer.Replace(
                        StringReplacer.Replace(
                            StringReplacer.Replace(
                                StringReplacer.Replace(sRole, ManifestDataHolder.GetString2(340287), ManifestDataHolder.GetString2(75870)),
                                ManifestDataHolder.GetString2(563910), ManifestDataHolder.GetString2(218134)),
                            ManifestDataHolder.GetString2(563935), ManifestDataHolder.GetString2(218000)),
                        ManifestDataHolder.GetString2(76424), ManifestDataHolder.GetString2(218113)),
                    ManifestDataHolder.GetString2(563960), ManifestDataHolder.GetString2(12688)),
                ManifestDataHolder.GetString2(304585), ManifestDataHolder.GetString2(12688))
            ' Clears PathStr for this row and the rows that follow when the normalized path's
            ' containment of two stored markers matches the looked-up flags; the PathStr cell of
            ' this row is then an empty string.
            If If(StringMatcher.Contains(TextNormalizer.Normalize(sRole), ManifestDataHolder.GetString2(340287)), 1, 0) = ManifestKeyHolder.GetInt(484160) And If(StringMatcher.Contains(TextNormalizer.Normalize(sRole), ManifestDataHolder.GetString2(334142)), 1, 0) = ManifestKeyHolder.GetInt(484164) Then
                PathStr = ""
            End If

            ' Stores the row's position among its siblings at the time it is filled.
            node.Cells(ManifestKeyHolder.GetInt(484168)).Value = node.Index
            node.Cells(ManifestKeyHolder.GetInt(484172)).Value = CStr(SessionState.Clean(XmlAttributeReader.GetAttribute(namenode, ManifestDataHolder.GetString2(563963))))
            node.Cells(ManifestKeyHolder.GetInt(484176)).Value = ElementNameReader.GetName(NodeElementReader.GetElement(namenode))
            ' Copies a cell from the parent row; the parent must be filled first, which
            ' GetChildNode ensures by calling GetItems on a row before recursing into its
            ' children.
            node.Cells(ManifestKeyHolder.GetInt(484180)).Value = node.Parent.Cells(ManifestKeyHolder.GetInt(484184)).Value
            node.Cells(ManifestKeyHolder.GetInt(484188)).Value = ManifestDataHolder.GetString2(98670)
            ' The selected combo entry decides this cell: one entry writes a fixed looked-up
            ' integer, any other writes the node's category.
            If String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28232), ManifestKeyHolder.GetInt(484192) <> 0) = 0 Then
                node.Cells(ManifestKeyHolder.GetInt(484196)).Value = ManifestKeyHolder.GetInt(484200)
            Else
                node.Cells(ManifestKeyHolder.GetInt(484204)).Value = NodeCategoryReader.GetCategory(namenode)
            End If
            node.Cells(ManifestKeyHolder.GetInt(484208)).Value = FullPath
            node.Cells(ManifestKeyHolder.GetInt(484212)).Value = ItemTypes
            node.Cells(ManifestKeyHolder.GetInt(484216)).Value = PathStr

        Catch ex As Exception
            ' A failure leaves the cells set so far and shows the error; because it is caught
            ' here, GetChildNode still recurses into this node's children.
            SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    Private Sub GetNodeAndChildNode(ByVal node As Node)
        TreeGridView1.Nodes.Clear()
        Dim parentNode As TreeGridNode = New TreeGridNode
        parentNode.Cells(ManifestKeyHolder.GetInt(484220)).Value = NodeLabelReader.GetLabel(node)
    End Sub

    ''' <summary>
    ''' Builds the grid subtree under node from the taxonomy node's children, depth first: each
    ''' child gets a row whose text is its label passed through the same six replacements GetItems
    ''' uses, GetItems fills its cells, gNodeCount grows, and then its own children are added under
    ''' it. The Try wraps the whole loop, so an exception stops the remaining siblings at this level
    ''' while the caller's loop carries on.
    ''' </summary>
    Private Sub GetChildNode(ByVal node As TreeGridNode, ByVal namenode As Node)
        Try
            ' Children given as Nothing end the recursion here; an empty list ends it by not
            ' looping.
            If UtilHelper.GetChildNodes(namenode) IsNot Nothing Then
                For Each Child As Node In UtilHelper.GetChildNodes(namenode)
                    Dim childtree As TreeGridNode = node.Nodes.Add(StringReplacer.Replace(
                        StringReplacer.Replace(
                            StringReplacer.Replace(
                                StringReplacer.Replace(
                                    StringReplacer.Replace(
                                        StringReplacer.Replace(NodeLabelReader.GetLabel(Child), ManifestDataHolder.GetString2(340287), ManifestDataHolder.GetString2(75870)),
                                        ManifestDataHolder.GetString2(563910), ManifestDataHolder.GetString2(218134)),
                                    ManifestDataHolder.GetString2(563935), ManifestDataHolder.GetString2(218000)),
                                ManifestDataHolder.GetString2(76424), ManifestDataHolder.GetString2(218113)),
                            ManifestDataHolder.GetString2(563960), ManifestDataHolder.GetString2(12688)),
                        ManifestDataHolder.GetString2(304585), ManifestDataHolder.GetString2(12688)))

                    Dim FindBool As Boolean = StringContains.Check(TextNormalizer.Normalize(NodeIdReader.GetId(Child)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(36402)))

                    ' Reads the row back from node.Nodes at Count minus a looked-up offset instead
                    ' of using the value Add returned; the row passed to GetItems and to the
                    ' recursion is whichever sits at that position.
                    Dim lastchild As TreeGridNode = node.Nodes(node.Nodes.Count - ManifestKeyHolder.GetInt(484224))

                    ' GetItems must run before the recursive call, since every child row copies a
                    ' cell from this row through node.Parent.
                    GetItems(lastchild, Child)
                    ' Counted so the save progress display's maximum reflects the rows built.
                    gNodeCount += ManifestKeyHolder.GetInt(484228)
                    GetChildNode(lastchild, Child)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid whenever the combo selection changes. Each of three branches, chosen by
    ''' the normalized selected text, clears the grid, adds one root row, then adds one row per
    ''' top-level taxonomy node, sets FullPath from that node's href and fills its whole subtree
    ''' through GetChildNode. The first branch reads nodes through TaxonomyNodeAccessor and also
    ''' sets a display name and category; the other two read through TaxonomyNodesReader and match
    ''' each other. A selection matching none of the texts leaves the grid as it was but still
    ''' resets gNodeCount.
    ''' </summary>
    Private Sub CheckTaxonomy(sender As Object, e As EventArgs) Handles WebCombo1.SelectedIndexChanged
        Dim oChild As TreeGridNode
        ' Reset before the rebuild so the count covers only the current grid; only the first
        ' branch also counts the root row.
        gNodeCount = ManifestKeyHolder.GetInt(484232)

        If String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28232), ManifestKeyHolder.GetInt(484236) <> 0) = 0 Then
            TreeGridView1.Nodes.Clear()
            ' The root row is then found again by index on the next two lines, so those looked-up
            ' indexes must point at it.
            Dim ParentNode As TreeGridNode = TreeGridView1.Nodes.Add(ManifestDataHolder.GetString2(76340))
            TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484240)).Cells(ManifestKeyHolder.GetInt(484244)).Value = ManifestDataHolder.GetString2(76340)
            Dim oParent As TreeGridNode = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484248))
            oParent.Cells(ManifestKeyHolder.GetInt(484252)).Value = ManifestDataHolder.GetString2(76340)
            gNodeCount += ManifestKeyHolder.GetInt(484256)
            Dim sName As String = ""
            For Each childNode As Node In TaxonomyNodeAccessor.GetNodes(oTaxonomy)
                Dim newNode As TreeGridNode = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484260)).Nodes.Add(NodeLabelReader.GetLabel(childNode))
                ' Takes the href text after the first occurrence of a stored character, shifted by
                ' a looked-up offset; GetItems reads this FullPath for every row under this
                ' top-level node, so it must be set before GetChildNode runs.
                FullPath = NodeHrefReader.GetHref(childNode).MyHref.Substring(CharIndexFinder.Find(NodeHrefReader.GetHref(childNode).MyHref, ManifestDataHolder.GetString2(4308)) + ManifestKeyHolder.GetInt(484264))
                ' Uses oParent's child count to index the children of the row at another looked-up
                ' index, so both must refer to the same root for the newly added row to be picked.
                oChild = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484268)).Nodes(oParent.Nodes.Count - ManifestKeyHolder.GetInt(484272))
                oChild.Cells(ManifestKeyHolder.GetInt(484276)).Value = NodeHrefReader.GetHref(childNode).MyHref.Substring(CharIndexFinder.Find(NodeHrefReader.GetHref(childNode).MyHref, ManifestDataHolder.GetString2(4308)) + ManifestKeyHolder.GetInt(484280))
                ' With the matching encoding and a label that matches the stored pattern, the
                ' display name is the label text after the first occurrence of a stored marker
                ' plus an offset; otherwise the whole label is used. The name is then wrapped
                ' between two stored texts.
                If String.Compare(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(484284) <> 0) = 0 Then
                    If Checks.IsMatch(NodeLabelReader.GetLabel(childNode), ManifestDataHolder.GetString2(26358)) Then
                        sName = NodeLabelReader.GetLabel(childNode).Substring(NodeLabelReader.GetLabel(childNode).IndexOf(ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(484288))
                    Else
                        sName = NodeLabelReader.GetLabel(childNode)
                    End If
                Else
                    sName = NodeLabelReader.GetLabel(childNode)
                End If
                oChild.Cells(ManifestKeyHolder.GetInt(484292)).Value = ManifestDataHolder.GetString2(12799) & sName & ManifestDataHolder.GetString2(359735)
                oChild.Cells(ManifestKeyHolder.GetInt(484296)).Value = ManifestDataHolder.GetString2(76340)
                oChild.Cells(ManifestKeyHolder.GetInt(484300)).Value = ManifestDataHolder.GetString2(98544)
                oChild.Cells(ManifestKeyHolder.GetInt(484304)).Value = oChild.Index
                oChild.Cells(ManifestKeyHolder.GetInt(484308)).Value = NodeCategoryReader.GetCategory(childNode)
                oChild.Cells(ManifestKeyHolder.GetInt(484312)).Value = FullPath
                gNodeCount += ManifestKeyHolder.GetInt(484316)
                ' The subtree is built only after this row's own cells are set, because its child
                ' rows copy from it.
                GetChildNode(oChild, childNode)
            Next

        ElseIf String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28284), ManifestKeyHolder.GetInt(484320) <> 0) = 0 Then
            TreeGridView1.Nodes.Clear()
            Dim ParentNode As TreeGridNode = TreeGridView1.Nodes.Add(ManifestDataHolder.GetString2(76340))
            TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484324)).Cells(ManifestKeyHolder.GetInt(484328)).Value = ManifestDataHolder.GetString2(76340)
            Dim oParent As TreeGridNode = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484332))
            oParent.Cells(ManifestKeyHolder.GetInt(484336)).Value = ManifestDataHolder.GetString2(76340)
            For Each childNode As Node In TaxonomyNodesReader.GetNodes(oTaxonomy)
                Dim newNode As TreeGridNode = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484340)).Nodes.Add(NodeLabelReader.GetLabel(childNode))
                FullPath = NodeHrefReader.GetHref(childNode).MyHref.Substring(CharIndexFinder.Find(NodeHrefReader.GetHref(childNode).MyHref, ManifestDataHolder.GetString2(4308)) + ManifestKeyHolder.GetInt(484344))
                oChild = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484348)).Nodes(oParent.Nodes.Count - ManifestKeyHolder.GetInt(484352))
                oChild.Cells(ManifestKeyHolder.GetInt(484356)).Value = NodeHrefReader.GetHref(childNode).MyHref.Substring(CharIndexFinder.Find(NodeHrefReader.GetHref(childNode).MyHref, ManifestDataHolder.GetString2(4308)) + ManifestKeyHolder.GetInt(484360))
                oChild.Cells(ManifestKeyHolder.GetInt(484364)).Value = ManifestDataHolder.GetString2(76340)
                oChild.Cells(ManifestKeyHolder.GetInt(484368)).Value = ManifestDataHolder.GetString2(98544)
                oChild.Cells(ManifestKeyHolder.GetInt(484372)).Value = oChild.Index
                gNodeCount += ManifestKeyHolder.GetInt(484376)
                GetChildNode(oChild, childNode)
            Next

        ElseIf String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(563978), ManifestKeyHolder.GetInt(484380) <> 0) = 0 Then
            TreeGridView1.Nodes.Clear()
            Dim ParentNode As TreeGridNode = TreeGridView1.Nodes.Add(ManifestDataHolder.GetString2(76340))
            TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484384)).Cells(ManifestKeyHolder.GetInt(484388)).Value = ManifestDataHolder.GetString2(76340)
            Dim oParent As TreeGridNode = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484392))
            oParent.Cells(ManifestKeyHolder.GetInt(484396)).Value = ManifestDataHolder.GetString2(76340)
            For Each childNode As Node In TaxonomyNodesReader.GetNodes(oTaxonomy)
                Dim newNode As TreeGridNode = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484400)).Nodes.Add(NodeLabelReader.GetLabel(childNode))
                FullPath = NodeHrefReader.GetHref(childNode).MyHref.Substring(CharIndexFinder.Find(NodeHrefReader.GetHref(childNode).MyHref, ManifestDataHolder.GetString2(4308)) + ManifestKeyHolder.GetInt(484404))
                oChild = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484408)).Nodes(oParent.Nodes.Count - ManifestKeyHolder.GetInt(484412))
                oChild.Cells(ManifestKeyHolder.GetInt(484416)).Value = NodeHrefReader.GetHref(childNode).MyHref.Substring(CharIndexFinder.Find(NodeHrefReader.GetHref(childNode).MyHref, ManifestDataHolder.GetString2(4308)) + ManifestKeyHolder.GetInt(484420))
                oChild.Cells(ManifestKeyHolder.GetInt(484424)).Value = ManifestDataHolder.GetString2(76340)
                oChild.Cells(ManifestKeyHolder.GetInt(484428)).Value = ManifestDataHolder.GetString2(98544)
                oChild.Cells(ManifestKeyHolder.GetInt(484432)).Value = oChild.Index
                gNodeCount += ManifestKeyHolder.GetInt(484436)
                GetChildNode(oChild, childNode)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes the whole grid to the database. It adjusts the report folder setting, opens and
    ''' closes a connection with it, prepares one command whose parameters carry grid cells, runs a
    ''' preparatory statement chosen by the combo selection, inserts the root row, fetches a counter
    ''' by scalar query and hands it to InsertChildNodeIntoTable, which inserts every descendant
    ''' recursively. Affected-row counts are summed in num and shown at the end; any exception shows
    ''' AppSettings.LastMessage instead.
    ''' </summary>
    Private Sub SaveTaxonomy()
        Try
            ' The replacement is written back into AppSettings.ReportFolder, so it persists after
            ' this method and is applied again on every later save.
            AppSettings.ReportFolder = StringReplacer.Replace(AppSettings.ReportFolder, ManifestDataHolder.GetString2(117717), ManifestDataHolder.GetString2(117789))
            ' Opening and closing at once checks that the connection string works; a failure
            ' throws into the Catch before anything is written.
            Using oCon As OleDbConnection = New OleDbConnection(AppSettings.ReportFolder)
            oCon.Open()
            End Using
            Dim num As Double = ManifestKeyHolder.GetConstant(484440)
            Dim command As OleDbCommand = New OleDbCommand

            ' OLE DB commands bind parameters by position, not by name, so the order of these Add
            ' calls must match the placeholder order in the insert text chosen below; the names
            ' serve only to find each parameter when its value is set.
            Dim txtCode As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(267071), "")
            Dim txtEleName As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394382), CType(ManifestKeyHolder.GetInt(484448), OleDbType), ManifestKeyHolder.GetInt(484452))
            Dim txtElementType As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394403), CType(ManifestKeyHolder.GetInt(484456), OleDbType), ManifestKeyHolder.GetInt(484460))
            Dim txtDataType As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(390544), CType(ManifestKeyHolder.GetInt(484464), OleDbType), ManifestKeyHolder.GetInt(484468))
            Dim txtPathPar As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394426), CType(ManifestKeyHolder.GetInt(484472), OleDbType), ManifestKeyHolder.GetInt(484476))
            Dim txtItemText As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394449), CType(ManifestKeyHolder.GetInt(484480), OleDbType), ManifestKeyHolder.GetInt(484484))
            Dim txtTag_weight As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(394468), "")
            Dim txtContext As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394487), CType(ManifestKeyHolder.GetInt(484488), OleDbType), ManifestKeyHolder.GetInt(484492))
            Dim txtSource As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394504), CType(ManifestKeyHolder.GetInt(484496), OleDbType), ManifestKeyHolder.GetInt(484500))
            Dim txtReference As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(394527), "")
            ' For the root row this parameter keeps the empty value it is created with, because
            ' only InsertChildNodeIntoTable assigns it.
            Dim txtCVTR As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(563999), "")
            Dim txtCoreType As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(390569), CType(ManifestKeyHolder.GetInt(484504), OleDbType), ManifestKeyHolder.GetInt(484508))
            Dim txtSCHEMALOC As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(267096), "")
            Dim txtItemOder As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394548), CType(ManifestKeyHolder.GetInt(484512), OleDbType), ManifestKeyHolder.GetInt(484516))
            Dim txtTaxoForm As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(394563), CType(ManifestKeyHolder.GetInt(484520), OleDbType), ManifestKeyHolder.GetInt(484524))
            Dim txtItemType As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(28440), CType(ManifestKeyHolder.GetInt(484528), OleDbType), ManifestKeyHolder.GetInt(484532))
            Dim txtParentName As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(267119), CType(ManifestKeyHolder.GetInt(484536), OleDbType), ManifestKeyHolder.GetInt(484540))
            Dim txtIsRole As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(387761), CType(ManifestKeyHolder.GetInt(484544), OleDbType), ManifestKeyHolder.GetInt(484548))
            Dim txtRole As OleDbParameter = command.Parameters.Add(ManifestDataHolder.GetString2(28377), CType(ManifestKeyHolder.GetInt(484552), OleDbType), ManifestKeyHolder.GetInt(484556))

            Dim msg As String = ""
            ' The selected combo text picks both the preparatory statement and the insert text
            ' kept in msg; if it matches neither, msg stays an empty string.
            If String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28232), ManifestKeyHolder.GetInt(484560) <> 0) = 0 Then
                command.CommandText = ManifestDataHolder.GetString2(564022)
                remote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetConnectionName(), ManifestKeyHolder.GetInt(484564))
                ' Shows AppSettings.LastMessage unless the combined check of the returned value
                ' against a looked-up number and of the message against the empty string passes;
                ' the save continues either way.
                If Not CBool(BoolConverter.Combine(OperatorEqualityComparer.Equal(remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, command.CommandText, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(484568), ManifestKeyHolder.GetInt(484572) <> 0), String.Compare(CStr(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(484576) <> 0) = ManifestKeyHolder.GetInt(484580))) Then
                    MessageBox.Show(AppSettings.LastMessage)
                End If
                msg = ManifestDataHolder.GetString2(564083)
            ElseIf String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28284), ManifestKeyHolder.GetInt(484584) <> 0) = 0 Then
                command.CommandText = ManifestDataHolder.GetString2(564931)
                remote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetConnectionName(), ManifestKeyHolder.GetInt(484588))
                If Not CBool(BoolConverter.Combine(OperatorEqualityComparer.Equal(remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, command.CommandText, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(484592), ManifestKeyHolder.GetInt(484596) <> 0), String.Compare(CStr(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(484600) <> 0) = ManifestKeyHolder.GetInt(484604))) Then
                    MessageBox.Show(AppSettings.LastMessage)
                End If
                msg = ManifestDataHolder.GetString2(564984)
            End If
            command.CommandText = msg
            Dim nodeRoot As TreeGridNode = TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484608))
            Dim iCompare As Integer = String.Compare(TextNormalizer.Normalize(CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484612)).Value))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29792)), ManifestKeyHolder.GetInt(484616) <> 0)
            ' Binds the root row's cells to the parameters by name; every cell goes through
            ' SessionState.Clean before conversion.
            command.Parameters(ManifestDataHolder.GetString2(267071)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484620)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394382)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484624)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394403)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484628)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394527)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484632)).Value))
            command.Parameters(ManifestDataHolder.GetString2(390544)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484636)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394426)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484640)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394449)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484644)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394468)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484648)).Value))
            ' Val reads leading numeric characters instead of throwing, so "12abc" becomes 12 and
            ' an empty or non-numeric cell becomes 0.
            command.Parameters(ManifestDataHolder.GetString2(394487)).Value = Val(CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484652)).Value)))
            command.Parameters(ManifestDataHolder.GetString2(394504)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484656)).Value))
            command.Parameters(ManifestDataHolder.GetString2(390569)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484660)).Value))
            command.Parameters(ManifestDataHolder.GetString2(267096)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484664)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394548)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484668)).Value))
            command.Parameters(ManifestDataHolder.GetString2(394563)).Value = Val(CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484672)).Value)))
            command.Parameters(ManifestDataHolder.GetString2(28440)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484676)).Value))
            ' The root row's parent parameter is a fixed looked-up integer; descendants get the
            ' counter fetched after their parent's insert.
            command.Parameters(ManifestDataHolder.GetString2(267119)).Value = ManifestKeyHolder.GetInt(484680)
            command.Parameters(ManifestDataHolder.GetString2(387761)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484684)).Value))
            command.Parameters(ManifestDataHolder.GetString2(28377)).Value = CStr(SessionState.Clean(nodeRoot.Cells(ManifestKeyHolder.GetInt(484688)).Value))
            remote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetConnectionName(), ManifestKeyHolder.GetInt(484692))
            ' The result of each insert is added to num, so num accumulates across the root and
            ' every descendant; InsertChildNodeIntoTable receives num ByRef to keep adding to the
            ' same total.
            num = CDbl(num + remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, command.CommandText, AppSettings.LastMessage, SessionState.GetParameters(command)))

            Dim iCOUNTER As Integer = ManifestKeyHolder.GetInt(484696)
            If String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28232), ManifestKeyHolder.GetInt(484700) <> 0) = 0 Then
                ' After the root insert the command text switches to a scalar query that depends
                ' on the selection; its result becomes the parent value for the root's children.
                command.CommandText = ManifestDataHolder.GetString2(565782)
            ElseIf String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28284), ManifestKeyHolder.GetInt(484704) <> 0) = 0 Then
                command.CommandText = ManifestDataHolder.GetString2(565859)
            End If
            remote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetConnectionName(), ManifestKeyHolder.GetInt(484708))
            ' Val of the cleaned scalar result, then CInt: an empty or non-numeric result yields
            ' 0, and CInt rounds a fractional value to the nearest integer, with halves going to
            ' the even neighbour.
            iCOUNTER = CInt(Val(SessionState.Clean(remote.executeScalarNew(AppSettings.ReportSubtitle, command.CommandText, AppSettings.LastMessage, Nothing))))
            InsertChildNodeIntoTable(command, nodeRoot, msg, num, iCOUNTER)

            ' Reached only if nothing above threw; num is shown followed by a stored text.
            MessageBox.Show(num.ToString & ManifestDataHolder.GetString2(565928))
        Catch ex As Exception
            ' Shows the last message left by the remote calls rather than the exception's own
            ' text.
            MessageBox.Show(AppSettings.LastMessage)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts every row under node and then recurses into each row's children, so a parent is
    ''' always written before its children. For each child it computes a replacement text, binds the
    ''' row's cells, inserts with iCounter as the parent value, then runs the selection's scalar
    ''' query to get the counter passed on to the child's own children. command and num are ByRef,
    ''' so every level shares one command object and one running total.
    ''' </summary>
    Private Sub InsertChildNodeIntoTable(ByRef command As OleDbCommand, ByVal node As TreeGridNode, ByVal msg As String, ByRef num As Double, ByVal iCounter As Integer)
        Try
            ' The caller left the shared command pointing at the scalar query, so the insert text
            ' is restored on entry.
            command.CommandText = msg
            For Each nodeChild As TreeGridNode In node.Nodes

                Dim iChildCounter As Integer = ManifestKeyHolder.GetInt(484712)
                Try
                    ' Writes a status text built from one of the row's cells through
                    ' SessionState.ToStr with two looked-up integers, as btnSaveExcel_Click does
                    ' for its opening status.
                    SessionState.ToStr(ManifestDataHolder.GetString2(343146) & CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484716)).Value)) & ManifestDataHolder.GetString2(26516), ManifestKeyHolder.GetInt(484720), ManifestKeyHolder.GetInt(484724))

                    Dim sReplace As String = ManifestDataHolder.GetString2(4552)
                    ' When the chosen cell contains the stored marker, sReplace becomes a prefix,
                    ' the cell's text after the marker shifted by an offset, and a suffix; that
                    ' text is later replaced inside another cell's value with the default text.
                    ' Without the marker sReplace stays the default, so that replacement swaps the
                    ' default for itself.
                    If StringMatcher.Contains(CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484728)).Value)), ManifestDataHolder.GetString2(6934)) Then
                        sReplace = ManifestDataHolder.GetString2(26358) & CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484732)).Value)).Substring(CharIndexFinder.Find(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484736)).Value), ManifestDataHolder.GetString2(6934)) + ManifestKeyHolder.GetInt(484740)) & ManifestDataHolder.GetString2(486686)
                    End If

                    command.Parameters(ManifestDataHolder.GetString2(267071)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484744)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394382)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484748)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394403)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484752)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394527)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484756)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(563999)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484760)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(390544)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484764)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394426)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484768)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394449)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484772)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394468)).Value = CStr(StringReplacer.Replace(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484776)).Value), sReplace, ManifestDataHolder.GetString2(4552)))
                    command.Parameters(ManifestDataHolder.GetString2(394487)).Value = Val(CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484780)).Value)))
                    command.Parameters(ManifestDataHolder.GetString2(394504)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484784)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(390569)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484788)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(267096)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484792)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394548)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484796)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(394563)).Value = Val(CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484800)).Value)))
                    command.Parameters(ManifestDataHolder.GetString2(28440)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484804)).Value))
                    ' The parent value comes from the caller: the root's counter for top-level
                    ' rows, otherwise the counter fetched right after the parent's own insert.
                    command.Parameters(ManifestDataHolder.GetString2(267119)).Value = iCounter
                    command.Parameters(ManifestDataHolder.GetString2(387761)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484808)).Value))
                    command.Parameters(ManifestDataHolder.GetString2(28377)).Value = CStr(SessionState.Clean(nodeChild.Cells(ManifestKeyHolder.GetInt(484812)).Value))
                    remote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetConnectionName(), ManifestKeyHolder.GetInt(484816))
                    ' Values are set by name on the shared command, but the database receives them
                    ' in the order the parameters were added in SaveTaxonomy.
                    num = CDbl(num + remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, command.CommandText, AppSettings.LastMessage, SessionState.GetParameters(command)))

                    ' Switches the shared command to the scalar query; the recursive call below
                    ' switches it back to the insert text on entry.
                    If String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28232), ManifestKeyHolder.GetInt(484820) <> 0) = 0 Then
                        command.CommandText = ManifestDataHolder.GetString2(565782)
                    ElseIf String.Compare(TextNormalizer.Normalize(CStr(WebCombo1.SelectedItem)), ManifestDataHolder.GetString2(28284), ManifestKeyHolder.GetInt(484824) <> 0) = 0 Then
                        command.CommandText = ManifestDataHolder.GetString2(565859)
                    End If
                    remote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetConnectionName(), ManifestKeyHolder.GetInt(484828))
                    ' The scalar result, through Val and CInt, becomes the parent value for this
                    ' row's own children.
                    iChildCounter = CInt(Val(SessionState.Clean(remote.executeScalarNew(AppSettings.ReportSubtitle, command.CommandText, AppSettings.LastMessage, Nothing))))
                Catch ex As Exception
                    ' A failure for this row shows the error and skips its whole subtree, since
                    ' Continue For jumps past the recursive call; later siblings are still
                    ' processed.
                    MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
                    Continue For
                End Try

                ' The recursion sits outside the inner Try, and the deeper call catches its own
                ' exceptions in its outer Catch, so a failure further down does not end the loop
                ' over siblings here.
                InsertChildNodeIntoTable(command, nodeChild, msg, num, iChildCounter)
            Next
        Catch ex As Exception
            ' Reached only when something outside the per-row Try fails, such as enumerating
            ' node.Nodes; shows both the last remote message and the exception with its inner
            ' exception.
            MessageBox.Show(AppSettings.LastMessage)
            MessageBox.Show(ExceptionFormatter.FormatMessage(ex) & ManifestDataHolder.GetString2(58765) & ExceptionFormatter.FormatMessage(ExceptionInfo.GetInner(ex)))
        End Try

    End Sub

    ''' <summary>
    ''' Saves the grid when it has more rows than a looked-up threshold, with a progress display
    ''' whose maximum is gNodeCount from the last rebuild. SaveTaxonomy catches its own exceptions,
    ''' so this Catch sees failures from the progress and status calls.
    ''' </summary>
    Private Sub btnSaveExcel_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TreeGridView1.Nodes.Count > ManifestKeyHolder.GetInt(484832) Then
            Try
                SessionState.StartProgress(ManifestKeyHolder.GetInt(484836), gNodeCount)
                SessionState.ToStr(ManifestDataHolder.GetString2(141833), ManifestKeyHolder.GetInt(484840), ManifestKeyHolder.GetInt(484844))
                SaveTaxonomy()
                SessionState.EndProgress()
            Catch ex As Exception
                MessageBox.Show(ExceptionFormatter.FormatMessage(ex) & ManifestDataHolder.GetString2(58765) & ExceptionFormatter.FormatMessage(ExceptionInfo.GetInner(ex)))
            End Try
        End If
    End Sub
#End Region

#Region "Value For Item Taxonomy Balancesheet"
    ''' <summary>
    ''' For every item code CheckValueItem finds for TableName, binds the code and the two passed
    ''' values to CmdItem by name and runs a stored update through remote. It does not call
    ''' InitialiseConn, so remote must already be initialised by an earlier call.
    ''' </summary>
    Private Sub UpdateToBalanceSheet(ByVal Hocky As String, ByVal Namnay As String, ByVal TableName As String)
        Dim lstItemCode As ArrayList = CheckValueItem(TableName, Nothing)
        If lstItemCode.Count > ManifestKeyHolder.GetInt(484848) Then
            For Each itemcode As String In lstItemCode
                CmdItem.Parameters(ManifestDataHolder.GetString2(37901)).Value = itemcode
                CmdItem.Parameters(ManifestDataHolder.GetString2(131109)).Value = Hocky
                CmdItem.Parameters(ManifestDataHolder.GetString2(140543)).Value = Namnay

                Dim SQLStrUpdate1 As String = ManifestDataHolder.GetString2(565983)
                Dim oResult As Object = remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, SQLStrUpdate1, AppSettings.LastMessage, SessionState.GetParameters(CmdItem))
                Dim bFailed As Boolean = CBool(BoolConverter.Combine(String.Compare(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(484852) <> 0) <> ManifestKeyHolder.GetInt(484856), ValueEqualityChecker.Compare(oResult, ManifestKeyHolder.GetInt(484860), ManifestKeyHolder.GetInt(484864) <> 0)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Splits the value on the character with a looked-up code and returns the first part whose
    ''' normalized text contains the stored marker, with one replacement applied; returns an empty
    ''' string when no part matches.
    ''' </summary>
    Private Function GetContextName(ByVal value As String) As String
        Dim sValue As String = value
        Dim parts As String() = sValue.Split(ChrW(ManifestKeyHolder.GetInt(484876)))
        For Each part As String In parts
            If StringMatcher.Contains(TextNormalizer.Normalize(part), ManifestDataHolder.GetString2(334142)) Then
                Return StringReplacer.Replace(part, ManifestDataHolder.GetString2(218134), ManifestDataHolder.GetString2(75870))
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Returns the part at a looked-up index when the split yields at least a looked-up number of
    ''' parts, otherwise an empty string; the threshold must exceed the index for the indexer to
    ''' stay in range.
    ''' </summary>
    Private Function GetSecondPart(ByVal value As String) As String
        Dim sValue As String = value
        Dim parts As String() = sValue.Split(ChrW(ManifestKeyHolder.GetInt(484896)))
        If parts.Length >= ManifestKeyHolder.GetInt(484900) Then
            Return parts(ManifestKeyHolder.GetInt(484904))
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Hands out stable ids per (key, subKey) pair: the first sub-key seen under a new key gets a
    ''' fixed stored id, and each later new sub-key under that key gets its inner count plus a
    ''' looked-up offset followed by a stored suffix. Asking again for a known pair returns the id
    ''' already stored.
    ''' </summary>
    Private Function GetContextId(ByVal key As String, ByVal subKey As String) As String
        If Not htContexts.ContainsKey(key) Then
            Dim htNew As Hashtable = New Hashtable
            htNew.Add(subKey, ManifestDataHolder.GetString2(334242))
            htContexts.Add(key, htNew)
            Return ManifestDataHolder.GetString2(334242)
        Else
            Dim htItem As Hashtable = CType(htContexts(key), Hashtable)
            ' Hashtable's indexer returns Nothing for a missing key instead of throwing, which is
            ' what lets this test separate known sub-keys from new ones.
            If htItem(subKey) IsNot Nothing Then
                Return CStr(htItem(subKey))
            Else
                Dim sId As String
                ' Worked case: with two sub-keys already under key, iNext is 2 plus the looked-up
                ' offset, and the id is that number's text followed by the stored suffix.
                Dim iNext As Integer = htItem.Count + ManifestKeyHolder.GetInt(484908)
                sId = iNext.ToString & ManifestDataHolder.GetString2(81708)
                htItem.Add(subKey, sId)
                ' htItem is the same object already stored under key, so the Add above has already
                ' updated the entry; this stores the same reference again.
                htContexts(key) = htItem
                Return sId
            End If
        End If
    End Function

    ''' <summary>
    ''' For each item code from CheckValueItem, derives a context name and a second part, gets an id
    ''' for the (context, unit) pair, and writes the id, context and passed values through CmdValue
    ''' with a stored update. CmdValue must already hold parameters with these names, and remote
    ''' must already be initialised. Processing stops at the first update whose result check fails.
    ''' </summary>
    Private Sub UpdateValueItems(ByVal Hocky As String, ByVal Namnay As String, ByVal TableName As String, ByVal sUnit As String)
        Dim lstItemCode As ArrayList = CheckValueItem(TableName, Nothing)
        Dim sSecond As String = ""
        Dim sContext As String = ""
        If lstItemCode.Count > ManifestKeyHolder.GetInt(484912) Then
            For Each itemcode As String In lstItemCode
                sContext = GetContextName(itemcode)
                sSecond = GetSecondPart(itemcode)
                ' The id is requested before the checks below, so codes that are then skipped
                ' still register their context and unit in htContexts.
                Dim sId As String = GetContextId(sContext, sUnit)
                ' A row is written only when the comparisons of sContext and sSecond with the
                ' empty string both give results other than the looked-up values.
                If Not (String.Compare(sContext, "", ManifestKeyHolder.GetInt(484916) <> 0) = ManifestKeyHolder.GetInt(484920) Or String.Compare(sSecond, "", ManifestKeyHolder.GetInt(484924) <> 0) = ManifestKeyHolder.GetInt(484928)) Then
                    ' The code written combines the generated id, a stored separator and the
                    ' second part.
                    CmdValue.Parameters(ManifestDataHolder.GetString2(37901)).Value = sId & ManifestDataHolder.GetString2(12799) & sSecond
                    CmdValue.Parameters(ManifestDataHolder.GetString2(28440)).Value = sContext
                    CmdValue.Parameters(ManifestDataHolder.GetString2(131109)).Value = Hocky
                    ' Namnay is converted by App.Converter.ToValue here, whereas
                    ' UpdateToBalanceSheet binds it unchanged.
                    CmdValue.Parameters(ManifestDataHolder.GetString2(140543)).Value = App.Converter.ToValue(Namnay)
                    Dim SQLStrUpdate As String = ManifestDataHolder.GetString2(566151)
                    Dim oResult As Object = remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, SQLStrUpdate, AppSettings.LastMessage, SessionState.GetParameters(CmdValue))
                    If Not CBool(BoolConverter.Combine(String.Compare(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(484932) <> 0) <> ManifestKeyHolder.GetInt(484936), ValueEqualityChecker.Compare(oResult, ManifestKeyHolder.GetInt(484940), ManifestKeyHolder.GetInt(484944) <> 0))) Then
                        ' A failed result check ends the loop, leaving the remaining codes
                        ' unwritten.
                        Exit For
                    End If
                    Continue For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds the rows of one named table in dsTaxonomy that match TableName, then for each
    ''' collects, without duplicates, one column's values from the rows whose filter columns equal
    ''' that row's key and a stored value. When lstFilter is given nothing is collected, so the
    ''' result is empty; it is also empty when no row matches.
    ''' </summary>
    Private Function CheckValueItem(ByVal TableName As String, Optional ByVal lstFilter As ArrayList = Nothing) As ArrayList
        Dim lstResult As ArrayList = New ArrayList
        Dim rows As DataRow() = dsTaxonomy.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(TableName) & ManifestDataHolder.GetString2(12688))
        If rows.Length > ManifestKeyHolder.GetInt(484948) Then
            For Each row As DataRow In rows
                If lstFilter Is Nothing Then
                    Dim tbl As DataTable = dsTaxonomy.Tables(ManifestDataHolder.GetString2(20559))
                    Dim childRows As DataRow() = tbl.Select(ManifestDataHolder.GetString2(340193) & SessionState.EscapeValue(row(ManifestDataHolder.GetString2(340350))) & ManifestDataHolder.GetString2(340228) & SessionState.EscapeValue(ManifestDataHolder.GetString2(75870)) & ManifestDataHolder.GetString2(14665))
                    For Each childRow As DataRow In childRows
                        ' ArrayList.Contains compares with Equals, so a code reached from two
                        ' parent rows is added once, in first-seen order.
                        If Not lstResult.Contains(childRow(ManifestDataHolder.GetString2(21113))) Then
                            Dim iIndex As Integer = lstResult.Add(childRow(ManifestDataHolder.GetString2(21113)))
                        End If
                        Dim bContext As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(CStr(childRow(ManifestDataHolder.GetString2(21113)))), ManifestDataHolder.GetString2(340287))
                    Next
                    Dim iCount As Integer = lstResult.Count
                End If
            Next
        End If
        Return lstResult
    End Function
#End Region

    ''' <summary>
    ''' Expands every row of the grid, starting from the row at a looked-up index, when the grid has
    ''' more rows than a looked-up threshold.
    ''' </summary>
    Private Sub PrintGrid(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        If TreeGridView1.Nodes.Count > ManifestKeyHolder.GetInt(484992) Then
            ExpandAll(TreeGridView1.Nodes(ManifestKeyHolder.GetInt(484996)))
        End If
    End Sub

    ''' <summary>
    ''' Expands a row and then all of its descendants, depth first.
    ''' </summary>
    Private Sub ExpandAll(ByVal node As TreeGridNode)
        Dim bExpanded As Boolean = node.Expand()
        For Each child As TreeGridNode In node.Nodes
            ExpandAll(child)
        Next
    End Sub

#Region "Insert to table"

    ''' <summary>
    ''' Reads a spreadsheet table through GetFileTaxonomy and runs one statement per row through
    ''' remote: the statement text is a stored prefix followed by one column's cleaned value, and
    ''' another column's value is bound as the single parameter. Progress advances per row, and a
    ''' non-empty message left by a call is shown without stopping the loop.
    ''' </summary>
    Private Sub btn_save_all_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim dt As DataTable = GetFileTaxonomy()
        ' GetFileTaxonomy returns Nothing on cancel or error, which ends the import before any
        ' connection is set up.
        If dt Is Nothing Then Return
        ' The connection is initialised once for the whole loop, unlike SaveTaxonomy, which
        ' re-initialises before each call.
        remote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, AppPaths2.GetConnectionName(), ManifestKeyHolder.GetInt(485000))

        Dim msgstr As String = ManifestDataHolder.GetString2(566361)
        Dim cmd As OleDbCommand = New OleDbCommand
        Dim pram As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(21113), "")

        SessionState.StartProgress(ManifestKeyHolder.GetInt(485004), dt.Rows.Count)
        ' Counts rows processed, starting at a looked-up integer, and is shown as status text on
        ' every row.
        Dim i As Integer = ManifestKeyHolder.GetInt(485008)
        For Each dr As DataRow In dt.Rows
            i += ManifestKeyHolder.GetInt(485012)
            SessionState.ToStr(i.ToString, ManifestKeyHolder.GetInt(485016), ManifestKeyHolder.GetInt(485020))
            cmd.Parameters(ManifestDataHolder.GetString2(21113)).Value = SessionState.Clean(dr(ManifestDataHolder.GetString2(21113)))
            If String.Compare(CStr(SessionState.Clean(dr(ManifestDataHolder.GetString2(21113)))), "", ManifestKeyHolder.GetInt(485024) <> 0) <> 0 Then
                Dim bFound As Boolean = StringContains.Check(CStr(SessionState.Clean(dr(ManifestDataHolder.GetString2(21113)))), ManifestDataHolder.GetString2(76340))
            End If

            ' The statement text changes per row because it ends with that row's value; only the
            ' one parameter is bound.
            Dim numcmd As Object = remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, msgstr & SessionState.Clean(dr(ManifestDataHolder.GetString2(26016))), AppSettings.LastMessage, SessionState.GetParameters(cmd))
            ' String.Compare against the empty string is nonzero for any non-empty message and for
            ' Nothing, so the message is shown after each row that leaves one.
            Dim iResult As Integer = String.Compare(CStr(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(485028) <> 0)
            If iResult <> 0 Then MessageBox.Show(AppSettings.LastMessage)
        Next

        ' Closes the progress display after the last row.
        SessionState.EndProgress()
    End Sub

#End Region

End Class
