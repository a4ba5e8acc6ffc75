''' <summary>
''' Names the spreadsheet and typed-table forms use bare that no file of the source declares. A name
''' that names a table, column or code carries its own name as its value (as MasterConstants does);
''' the helpers do what their names and callers say.
''' </summary>
Public Module SheetNames
    ' frm_reo2.vb: the tables of its entries data set.
    Public Const HTb As String = "HTb"
    Public Const ValidationTyp As String = "ValidationTyp"
    ' Frm_FillTypedTable.2.vb: the typed-member table and its columns.
    Public Const DOCTYP As String = "DOCTYP"
    Public Const colname As String = "colname"
    Public Const ColExplicit As String = "Explicit"
    Public Const TypeOfMember As String = "TypeOfMember"
    ' Frm_Property.vb: the colour of a field the user edits; the source gives none.
    Public ReadOnly EDIT_COLOR As Color = Color.Empty

    ''' <summary>The rows of the table that match the filter.</summary>
    Public Function GetView(ByVal table As DataTable, ByVal filter As String) As DataRow()
        Return table.Select(filter)
    End Function

    ''' <summary>An item value is a whole number (a count of items).</summary>
    Public Function Check_ItemValue(ByVal value As Object) As Boolean
        Dim number As Decimal
        Return Decimal.TryParse(Convert.ToString(value), number) AndAlso number = Decimal.Truncate(number)
    End Function

    ''' <summary>Lets the user drag the form by any point of its client area; True once joined.</summary>
    Public Function ClickFormBar(ByVal frm As Form) As Boolean
        Dim start As Point
        AddHandler frm.MouseDown, Sub(s, e) start = e.Location
        AddHandler frm.MouseMove, Sub(s, e)
                                      If e.Button = MouseButtons.Left Then frm.Location = New Point(frm.Left + e.X - start.X, frm.Top + e.Y - start.Y)
                                  End Sub
        Return True
    End Function

    ''' <summary>The captions come from the language tables, which are not part of the source: they stay as designed.</summary>
    Public Sub SetLanguage(ByVal frm As Form)
    End Sub

    Public Sub SetColor2(ByVal ctrl As Control, ByVal color As Color)
        ctrl.BackColor = color
    End Sub

    ''' <summary>Called after a form closes. This program keeps no close warning open, so there is nothing to take down.</summary>
    Public Sub closewarning()
    End Sub
End Module

''' <summary>Report codes of the typed tables, each the code its own name gives.</summary>
Public NotInheritable Class Codemodules
    Public Const ADDSchedule As String = "ADDSchedule"
    Public Const BOARDOFDIRECTORS As String = "BOARDOFDIRECTORS"
    Public Const BankData As String = "BankData"
    Public Const EMPLOYEEDETAILS As String = "EMPLOYEEDETAILS"
    Public Const GID As String = "GID"
    Public Const GPP As String = "GPP"
    Public Const INVESTMENT_PROPERTYFORM As String = "INVESTMENT_PROPERTYFORM"
    Public Const NOTESONCSC As String = "NOTESONCSC"
    Public Const OIFC As String = "OIFC"
    Public Const PPED As String = "PPED"
    Public Const PPEDND As String = "PPEDND"
    Public Const ProductionData As String = "ProductionData"
    Public Const RELATEDPARTY As String = "RELATEDPARTY"
    Public Const WORD As String = "WORD"
End Class

Public Enum DocType
    Notes
End Enum

Public Enum EnmFromYear
    FromDei
End Enum

Public NotInheritable Class AddTrailFootNote
    ''' <summary>Where a footnote is written from; frm_AddTrailFootNote keeps it as its note type.</summary>
    Public Enum enmParaFrom
        STATEMENTS
    End Enum
End Class

Public NotInheritable Class cls_Mapping_Dictionary
    ''' <summary>
    ''' The mapping rows that have no parent (Parent empty or 0), in a table of the same columns.
    ''' </summary>
    Public Shared Function GetDataTable_AllParentItms(ByVal mapping As DataTable) As DataTable
        Dim result As DataTable = mapping.Clone()
        For Each row As DataRow In mapping.Rows
            Dim parent As String = Convert.ToString(row(ColParent)).Trim()
            If parent = "" OrElse parent = "0" Then result.ImportRow(row)
        Next
        Return result
    End Function
End Class

Public NotInheritable Class RobustMethod
    ''' <summary>Gives the form a tool bar at its top, once.</summary>
    Public Shared Sub ToolBarAddIn(ByVal frm As Form)
        If frm.Controls.OfType(Of ToolStrip)().Any() Then Return
        frm.Controls.Add(New ToolStrip With {.Dock = DockStyle.Top})
    End Sub
End Class

Public NotInheritable Class xbrlxml
    Public Const DataSetIDColumn As String = "DataSetID"
    Public Const isEnableColumn As String = "isEnable"
End Class
