' Loads the PTI table from OIC_Master.sdf into memory once, when the form loads, and builds the
' tgv tree grid from it. Root rows are those whose PAR_PTI_ID is an empty string. Each root node
' keeps its RID in Tag and is passed to Fill_Nested_Folders, which recurses by filtering the same
' in-memory table. Any exception during connection, query or tree building is shown in a message
' box.
Imports App

Public Class CreateDatabase
    Dim web As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Filled once in Load and only read afterwards; both tree-building methods depend on it being
    ''' filled first.
    ''' </summary>
    Dim dtbl_FormList As New DataTable

    Private Sub CreateDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            web.InitialiseConn(Connection, ConnectionString & "\" & "OIC_Master.sdf", _strPwd, 0)

            web.GetDataTable(Connection, "Select * from PTI", ConnectionStatus, dtbl_FormList)

            PutData_Into_TreeView_Root()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub PutData_Into_TreeView_Root()
        Dim str_filter As String = "PAR_PTI_ID=''"


        Dim dr_SubMeta As DataRow() = dtbl_FormList.Select(str_filter)

        For Each DR As DataRow In dr_SubMeta
            Dim tvnode As AdvancedDataGridView.TreeGridNode = tgv.Nodes.Add("")

            tvnode.Cells(0).Value = DR.Item("PTI_Name")
            ' Fill_Nested_Folders reads this RID back to find the node's children.
            tvnode.Tag = DR.Item("RID")
            Fill_Nested_Folders(tvnode)
        Next
    End Sub

    ''' <summary>
    ''' Children are rows whose PAR_PTI_ID equals the parent's RID. Each child's subtree is
    ''' filled before its next sibling is added.
    ''' </summary>
    Private Sub Fill_Nested_Folders(ByVal ParentFolderNode As AdvancedDataGridView.TreeGridNode)

        ' The parent's value is quoted, so the match is textual, e.g. Tag 7 gives PAR_PTI_ID =
        ' '7'.
        Dim str_filter As String = "PAR_PTI_ID = " & "'" & IsNull(ParentFolderNode.Tag) & "'"
        Dim dr_SubMeta As DataRow() = dtbl_FormList.Select(str_filter)


        For Each DR As DataRow In dr_SubMeta
            Dim tvnode As AdvancedDataGridView.TreeGridNode = ParentFolderNode.Nodes.Add("")

            tvnode.Cells(0).Value = DR.Item("PTI_Name")
            tvnode.Tag = DR.Item("RID")
            Fill_Nested_Folders(tvnode)
        Next
    End Sub
End Class
