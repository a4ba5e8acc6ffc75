Imports AdvancedDataGridView

''' <summary>
''' frm_cstmTagging: members its pieces call and no file defined, written from their callers.
''' </summary>
Partial Public Class frm_cstmTagging
    ''' <summary>Back colours of nodes with a state-law tag, plain taxonomy nodes and structure nodes.</summary>
    Private ReadOnly frm2_StateLaw As Color = ColorPalette.AccessoriesColor()
    Private ReadOnly frm2_Taxonomy As Color = ColorProvider.DisabledColor()
    Private ReadOnly frm2_Structures As Color = Color.LightYellow
    ''' <summary>The message window of the footnote actions; SetState writes its state.</summary>
    Private MsgState As New Form

    Private Sub SetState(ByVal state As String)
        MsgState.Text = state
    End Sub

    ''' <summary>Keeps ds as the form's model data set.</summary>
    Private Sub mdl_ds_Save(ByVal ds As DataSet)
        mdl_ds = ds
    End Sub

    ''' <summary>F8 marks (selects) a cell of the current node.</summary>
    Private Sub SetDataGridViewCellStyle(ByVal cell As DataGridViewCell, ByVal mark As Boolean)
        cell.Selected = mark
    End Sub

    ''' <summary>The back colour a node's cell style holds.</summary>
    Private Function FormatString(ByVal style As DataGridViewCellStyle) As Color
        Return style.BackColor
    End Function

    ''' <summary>A node is a total line when its back colour is the total colour.</summary>
    Private Function isTotalValue(ByVal nodeColor As Color, ByVal totalColor As Color) As Boolean
        Return nodeColor = totalColor
    End Function

    ''' <summary>Offers the filter box its text as a completion entry.</summary>
    Private Sub InitAutoTextBox(ByVal box As TextBox, ByVal text As String)
        box.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        box.AutoCompleteSource = AutoCompleteSource.CustomSource
        If text <> "" AndAlso Not box.AutoCompleteCustomSource.Contains(text) Then box.AutoCompleteCustomSource.Add(text)
    End Sub

    ''' <summary>
    ''' Adds the statement rows of dt under parentKey (column ParentID) below node, labelled by COL_NAME and
    ''' tagged with their element id, the statement's parent key and label, and fills each with PopulateTaggingTree.
    ''' </summary>
    Private Sub BuildTaxonomyTree(ByVal node As TreeGridNode, ByVal parentKey As Integer, ByVal dt As DataTable, ByVal stmParentKey As Integer,
                                  ByVal rowSequence As Integer, ByVal abstractText As String, ByVal label As String)
        For Each r As DataRow In dt.Select("ParentID = " & parentKey)
            Dim child As TreeGridNode = node.Nodes.Add(CStr(SessionState.Clean(r(COL_NAME))))
            child.Tag = New ArrayList From {r(COL_ELEMENT_ID), stmParentKey, label}
            PopulateTaggingTree(r, child, dt, abstractText, rowSequence)
        Next
    End Sub

    ''' <summary>Shows a total line's amounts as positive (black) or negative (red).</summary>
    Private Sub PlusdtaccNode(ByVal node As TreeGridNode, ByVal positive As Boolean)
        node.DefaultCellStyle.ForeColor = If(positive, Color.Black, Color.Red)
    End Sub

    Private Sub totalnegativeOther(ByVal node As TreeGridNode)
        PlusdtaccNode(node, False)
    End Sub

    ''' <summary>Column of the current and of the previous year's amounts.</summary>
    Private Const CurrYearCol As Integer = 2
    Private Const PrevYearCol As Integer = 3

    ''' <summary>Sums the previous-year amounts of each ancestor's children into the ancestor.</summary>
    Private Sub sumprevCodeTree(ByVal node As TreeGridNode)
        SumUpTree(node, PrevYearCol, False)
    End Sub

    ''' <summary>Sums the current-year amounts of each ancestor's children into the ancestor.</summary>
    Private Sub sumprevCurrTree(ByVal node As TreeGridNode)
        SumUpTree(node, CurrYearCol, False)
    End Sub

    ''' <summary>As sumprevCodeTree, a zero total left blank.</summary>
    Private Sub sumprevCodeTreenew(ByVal node As TreeGridNode)
        SumUpTree(node, PrevYearCol, True)
    End Sub

    Private Sub sumprevCurrTreenew(ByVal node As TreeGridNode)
        SumUpTree(node, CurrYearCol, True)
    End Sub

    Private Sub SumUpTree(ByVal node As TreeGridNode, ByVal col As Integer, ByVal blankZero As Boolean)
        Dim p As TreeGridNode = node.Parent
        While p IsNot Nothing AndAlso p.Level > 0
            Dim sum As Double = 0
            For Each c As TreeGridNode In p.Nodes
                sum += Val(SessionState.Clean(c.Cells(col).Value))
            Next
            p.Cells(col).Value = If(blankZero AndAlso sum = 0, CObj(""), sum)
            p = p.Parent
        End While
    End Sub
End Class
