Imports AdvancedDataGridView

''' <summary>
''' Names and small helpers Frm_Design reads bare. Its numbered column tables (colname,
''' objclscommon.gridcolumnname) are not part of the source: they read "".
''' </summary>
Partial Public Class Frm_Design
    ''' <summary>The first row counter of a new element table.</summary>
    Private Const HyperLink1 As Integer = 0
    Private Const TableName_Base As String = "TableName_Base"
    ''' <summary>The label column of the designer's grid.</summary>
    Private Const LabelGridCol As String = "clm_LblNme"
    Private Const HideInPrintingColumnIndex As String = "HideInPrintingColumnIndex"
    Private Const HideLabelColumnIndex As String = "HideLabelColumnIndex"
    Private Const PageBreakColumnIndex As String = "PageBreakColumnIndex"
    ''' <summary>InitialiseConn's third argument (the application folder) and fourth (unused, 0).</summary>
    Private ReadOnly strPassword As String = Application.StartupPath
    Private Const Password As Integer = 0
    Private ReadOnly objclscommon As New NumberedColumns
    Private ReadOnly objclsCAL As New NodeValues
    Private ReadOnly objclsPath As New DataFolder
    Private ReadOnly objcommon As New DataSetTables
    Private ReadOnly ta_lbl As New LabelTable

    Private Function colname(ByVal index As Integer) As String
        Return ""
    End Function

    Private Class NumberedColumns
        Public Function gridcolumnname(ByVal index As Integer) As String
            Return ""
        End Function
    End Class

    ''' <summary>A node's first cell value, and a path text as it reads.</summary>
    Private Class NodeValues
        Public Sub setvalue(ByVal cells As DataGridViewCellCollection, ByVal value As Object)
            cells(0).Value = value
        End Sub
        Public Function getvalue(ByVal text As String) As String
            Return text
        End Function
    End Class

    Private Class DataFolder
        Public ReadOnly Property getdatapath As String
            Get
                Return Application.StartupPath
            End Get
        End Property
    End Class

    ''' <summary>The label table and its role column, as the label update statement names them.</summary>
    Private Class LabelTable
        Public ReadOnly TableName As String = "label"
        Public ReadOnly roleURI As String = "roleuri"
    End Class

    Private Class DataSetTables
        ''' <summary>Drops a table whose name repeats an earlier one's, ignoring case.</summary>
        Public Sub RemoveDuplicateDataTable(ByVal ds As DataSet)
            Dim seen As New HashSet(Of String)(System.StringComparer.OrdinalIgnoreCase)
            For Each t As DataTable In ds.Tables.Cast(Of DataTable)().ToList()
                If Not seen.Add(t.TableName) Then ds.Tables.Remove(t)
            Next
        End Sub
    End Class

    ''' <summary>A design node's control type (Tag slot 1, see UpdateNodeSummary's node tags).</summary>
    Private Function GetCurrentNodeHeaderElementType(ByVal node As TreeGridNode) As Integer
        If TypeOf node.Tag Is ControlProperty Then Return CInt(Val(CType(node.Tag, ControlProperty)(1)))
        Return 0
    End Function

    ''' <summary>Shows or hides a role node of the taxonomy tree.</summary>
    Private Sub Check_Role_Value(ByVal node As TreeGridNode, ByVal enabled As Boolean)
        node.Visible = enabled
    End Sub

    Private Sub ShowProgress()
        SessionState.StartProgress(0, 0)
    End Sub

    Private Sub SetLabelText(ByVal text As String)
        SessionState.ProgressText = text
    End Sub
End Class

''' <summary>The entries a design node carries in its Tag: entity id, control type, label serial, control id, path, mandatory, data type, control type, cell size.</summary>
Public Class ControlProperty
    Inherits ArrayList
End Class
