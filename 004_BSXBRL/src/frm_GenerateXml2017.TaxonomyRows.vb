Partial Public Class frm_GenerateXml2017
    Inherits Form

    ' Grid columns AddTaxonomyNodes fills; Sub New appends them (hidden) to tgv_Taxonomy.
    Private ReadOnly colElementName As New DataGridViewTextBoxColumn With {.Name = "colElementName", .Visible = False}
    Private ReadOnly colElementLabelName As New DataGridViewTextBoxColumn With {.Name = "colElementLabelName", .Visible = False}
    Private ReadOnly colGridElementName As New DataGridViewTextBoxColumn With {.Name = "colGridElementName", .Visible = False}
    Private ReadOnly colDataType As New DataGridViewTextBoxColumn With {.Name = "colDataType", .Visible = False}
    Private ReadOnly colApplicableElementId As New DataGridViewTextBoxColumn With {.Name = "colApplicableElementId", .Visible = False}
    Private ReadOnly colElementDisplaySequence As New DataGridViewTextBoxColumn With {.Name = "colElementDisplaySequence", .Visible = False}
    Private ReadOnly colCreateLink As New DataGridViewTextBoxColumn With {.Name = "colCreateLink", .Visible = False}
    Private ReadOnly colIsIncompleteCheckBox As New DataGridViewTextBoxColumn With {.Name = "colIsIncompleteCheckBox", .Visible = False}

    ' The create-link grid: one row per file number.
    Private ReadOnly colColFileNoXBRL As New DataGridViewTextBoxColumn With {.Name = "colColFileNoXBRL"}
    Private ReadOnly grdCreateLink As DataGridView = NewCreateLinkGrid(colColFileNoXBRL)

    Private glb_Context As String = ""
    ''' <summary>The open company's id; "0" (the default link set) when none is open.</summary>
    Private ReadOnly Property str_CompanyID As String
        Get
            Return If(AppSettings.CompanyId = "", "0", AppSettings.CompanyId)
        End Get
    End Property
    Private Context As String = ""
    Private DtCreateLink As DataTable
    Private conTaxonomy As DataTable
    Private dt_mapping As DataTable
    Private dtVerifiedData As DataTable
    Private dt_VerifiedData As DataTable
    Private dt_VerifiedData_03 As DataTable
    Private dt_VerifiedDataFV As DataTable
    Private IsScoped As Boolean
    Private dtActualResultContextID As String = ""
    Private VisiblePrevYear As String = ""
    Private VisiblePreviousMidPrevYear As String = ""
    Private Const Status10 As Integer = 10

    Private Sub AddTaxonomyColumns()
        tgv_Taxonomy.Columns.AddRange(colElementName, colElementLabelName, colGridElementName, colDataType, colApplicableElementId, colElementDisplaySequence, colCreateLink, colIsIncompleteCheckBox)
    End Sub

    Private Shared Function NewCreateLinkGrid(ByVal fileNoColumn As DataGridViewColumn) As DataGridView
        Dim g As New DataGridView With {.AllowUserToAddRows = False}
        g.Columns.Add(fileNoColumn)
        Return g
    End Function

    ''' <summary>Builds DtCreateLink (CompanyID, FileNo) from the create-link grid's file numbers for this company.</summary>
    Private Sub createlink()
        DtCreateLink = New DataTable
        DtCreateLink.Columns.Add("CompanyID", GetType(String))
        DtCreateLink.Columns.Add("FileNo", GetType(String))
        For Each r As DataGridViewRow In grdCreateLink.Rows
            DtCreateLink.Rows.Add(str_CompanyID, SessionState.ToStr(r.Cells(colColFileNoXBRL.Index).Value))
        Next
    End Sub

    ''' <summary>Shows text in the form's message label.</summary>
    Private Sub DisplayStatus(ByVal status As Integer, ByVal text As String)
        lbl_Message.Text = text
    End Sub

    ''' <summary>Freezes the grid's first freezeColumn columns, Excel style.</summary>
    Private Sub OpenExcel_Grid(ByVal freezeColumn As Integer)
        For Each c As DataGridViewColumn In tgv_Taxonomy.Columns
            c.Frozen = c.DisplayIndex < freezeColumn
        Next
    End Sub

    ''' <summary>Writes an in-bse-fin id "in-bse-fin_Name" as "in-bse-fin:Name".</summary>
    Private Function ChangeNameSpaceOfBse(ByVal id As String) As String
        Return If(id.StartsWith("in-bse-fin_"), "in-bse-fin:" & id.Substring(11), id)
    End Function

    ''' <summary>The id with a namespace prefix: a bare name gets "in-bse-fin:".</summary>
    Private Function Get_PrefixedString(ByVal name As String) As String
        Return If(name.Contains(":"), name, "in-bse-fin:" & name)
    End Function

    ''' <summary>The alternative name dt_mapping gives the element, else the id itself.</summary>
    Private Function str_AccountAlisName(ByVal id As String) As String
        Try
            Dim alt As String = SessionState.ToStr(LookupDescription(id))
            If alt <> "" Then Return alt
        Catch ex As Exception
        End Try
        Return id
    End Function

    Private Sub AxisTaxonomyNode(ByVal imageIndex As Integer, ByVal node As TreeGridNode)
        node.ImageIndex = imageIndex
    End Sub

    ''' <summary>Shows the element's display name from AmountTable when exactly one row matches it and unitKey.</summary>
    Private Sub FillTaxonomyRowData(ByVal elementId As String, ByVal node As TreeGridNode, ByVal parentRowId As String, ByVal unitKey As String)
        Dim t As DataTable = AppSettings.ExportData.Tables("AmountTable")
        If t Is Nothing Then Return
        Dim rows As DataRow() = t.Select("KeyColumn='" & GetFormat(elementId) & "' and UnitColumn='" & GetFormat(SessionState.ToStr(unitKey)) & "'")
        If rows.Length = 1 AndAlso SessionState.Clean(rows(0)("DisplayColumn")) <> "" Then node.Cells(clm_DisplayName.Index).Value = SessionState.Clean(rows(0)("DisplayColumn"))
    End Sub

    Private Sub AxisMakeRowBold(ByVal node As TreeGridNode)
        node.DefaultCellStyle.Font = New Font(tgv_Taxonomy.Font, FontStyle.Bold)
    End Sub

    Private Sub SetComment(ByVal text As String, ByVal cell As DataGridViewCell)
        cell.ToolTipText = text
    End Sub

    Private Sub ClearComment(ByVal cell As DataGridViewCell)
        cell.ToolTipText = ""
    End Sub

    ''' <summary>Marks a missing element's name: red asterisk when mandatory, blue otherwise.</summary>
    Private Sub AxisMarkRedAsterisk(ByVal node As TreeGridNode)
        MarkAsterisk(node, Color.Red)
    End Sub

    Private Sub AxisMarkBlueAsterisk(ByVal node As TreeGridNode)
        MarkAsterisk(node, Color.Blue)
    End Sub

    Private Sub MarkAsterisk(ByVal node As TreeGridNode, ByVal c As Color)
        node.Cells(0).Value = SessionState.ToStr(node.Cells(0).Value) & " *"
        node.Cells(0).Style.ForeColor = c
    End Sub

    ''' <summary>Opens the node's value cells for entry, typed by the row's DataType.</summary>
    Private Sub SetIncome(ByVal node As TreeGridNode, ByVal row As DataRow)
        For Each c As DataGridViewColumn In {Clm_CurrentYear, clm_PrevYear, clm_PPrvYear}
            node.Cells(c.Index).ReadOnly = False
            node.Cells(c.Index).Tag = SessionState.ToStr(row("DataType"))
        Next
    End Sub

    ''' <summary>Clears the node's value cells and closes them for entry.</summary>
    Private Sub DeleteIncome(ByVal node As TreeGridNode)
        For Each c As DataGridViewColumn In {Clm_CurrentYear, clm_PrevYear, clm_PPrvYear}
            node.Cells(c.Index).Value = Nothing
            node.Cells(c.Index).ReadOnly = True
        Next
    End Sub

    ''' <summary>Makes the node's value cells take dates.</summary>
    Private Sub SetCalendarControl(ByVal node As TreeGridNode)
        For Each c As DataGridViewColumn In {Clm_CurrentYear, clm_PrevYear, clm_PPrvYear}
            node.Cells(c.Index).ValueType = GetType(Date)
        Next
    End Sub

    ''' <summary>Colours a complete row: white for a leaf, light steel blue for a parent.</summary>
    Private Sub ColorCell(ByVal node As TreeGridNode, Optional ByVal isLeaf As Boolean = True)
        node.DefaultCellStyle.BackColor = If(isLeaf, Color.White, Color.LightSteelBlue)
    End Sub

    ''' <summary>The remark for an element with no value: the mandatory text when its requirement row exists.</summary>
    Private Function show_IncompleteRemark(ByVal elementId As String, ByVal nature As String, ByVal nature1 As String, ByVal scoped As Boolean, ByVal dt As DataTable) As String
        Dim text As String = "<font color='red'>Remark :</font>"
        If dt Is Nothing Then Return text
        Dim filter As String = " High_ConceptName='" & GetFormat(elementId) & "' and TaxonomyTag='ValuesAndDisclosuresRequirements'" & If(scoped, " and ParentID='" & GetFormat(dtActualResultContextID) & "'", "")
        If General_Class.selectDataRows(dt, filter, "").Length > 0 Then text &= "This is mandatory requirement"
        Return text
    End Function

    ''' <summary>The revised ActualResult of the element in context nature|fileNo, or Nothing.</summary>
    Private Function RevisedData(ByVal elementId As String, ByVal nature As String, ByVal fileNo As String) As String
        If dt_VerifiedData_03 Is Nothing Then Return Nothing
        Dim r As DataRow = General_Class.selectDataRows(dt_VerifiedData_03, "ElementID='" & GetFormat(elementId) & "' and ContextID like '*" & GetFormat(nature & "|" & fileNo) & "*'", "").FirstOrDefault()
        Return If(r Is Nothing, Nothing, SessionState.ToStr(r("ActualResult")))
    End Function

End Class
