' Shows TextFormat rows from a caller-supplied DataSet as a checkbox tree and writes the check
' state back through delete statements. SendOption stores the DataSet and rebuilds the tree.
' Children are matched by PARENTID against the parent's RID, which each node keeps as the first
' item of an ArrayList Tag. Saving, from the Save button or a checkbox change, walks the nodes
' depth-first and calls SaveOption once per node with a flag and the node's RID.
Imports App

Public Class frm_Customization

    ''' <summary>
    ''' Set only by SendOption, so SendOption must run before the tree is built or read.
    ''' </summary>
    Dim dsOption_data As DataSet
    Dim web As New RemoteClass.RemoteServer

    Private Sub frm_Customization_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        trv_Cstm.Nodes(0).Expand()
    End Sub

    Public Sub SendOption(ByVal ds As DataSet)
        dsOption_data = ds
        trv_Cstm.CheckBoxes = True
        OptionKeyDown()
    End Sub

    Private Sub OptionKeyDown()
        Try

            ' Clearing first makes each SendOption call rebuild the tree rather than append to it.
            trv_Cstm.Nodes.Clear()

            ' This filter has no PARENTID condition, so every TextFormat row becomes a top-level
            ' node, including rows that also appear under a parent.
            For Each drOption As DataRow In dsOption_data.Tables("Option").Select("Name='TextFormat'")
                ' Val takes the leading number of the cleaned text. Only 1 leaves a node
                ' unchecked; 0, 2 or non-numeric text (Val gives 0) all check it.
                Dim int_Array As Integer = CInt(Val(Clean(drOption.Item("Value"))))
                Dim nn As New TreeNode(CStr(drOption.Item("PTI_Name")))
                nn.Tag = New ArrayList
                CType(nn.Tag, ArrayList).Add(drOption.Item("RID"))

                If int_Array = 1 Then
                    nn.Checked = False
                Else
                    nn.Checked = True
                End If
                trv_Cstm.Nodes.Add(nn)
                KeyDownRecursion(nn)
            Next

        Catch ex As Exception
        End Try
    End Sub

    Private Sub KeyDownRecursion(ByVal TnPath As System.Windows.Forms.TreeNode)
        Dim dt As DataTable = dsOption_data.Tables("Option")
        Dim filter As String = "Name='TextFormat' AND PARENTID="

        ' PARENTID is compared unquoted, so the RID is used as a number, e.g. RID 12 gives
        ' PARENTID=12. Siblings are ordered by OrderNo.
        For Each drOption As DataRow In dt.Select(filter & CStr(TnPath.Tag(0)), "OrderNo")
            Dim int_Array As Integer = CInt(Val(Clean(drOption.Item("Value"))))

            Dim str As String = CStr(drOption.Item("PTI_Name"))
            ' Child labels keep only the text after the first slash, e.g. Font/Bold shows Bold.
            ' Top-level labels keep the full name.
            If str.Contains("/") Then
                str = str.Substring(str.IndexOf("/") + 1)
            End If

            Dim nn As New TreeNode(str)
            nn.Tag = New ArrayList
            CType(nn.Tag, ArrayList).Add(drOption.Item("RID"))

            If int_Array = 1 Then
                nn.Checked = False
            Else
                nn.Checked = True
            End If
            TnPath.Nodes.Add(nn)
            KeyDownRecursion(nn)
        Next
    End Sub

    Private Sub Onclick_CLose(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub SaveOption(ByVal Customrole As Integer, ByVal indentation As Integer)

        ' A delete count above zero, or an empty ConnectionStatus, counts as success; otherwise
        ' the user is prompted. The flag goes to Size and the RID to Column_19.
        If Not (Val(web.ExecuteNonQueryNew(Connection, "delete from CustomizationAllOption where Size = '" & Customrole.ToString() & "' and Column_19 = '" & indentation.ToString(), ConnectionStatus)) > 0 Or CStr(ConnectionStatus) = "") Then
            Dim result As DialogResult = MessageBox.Show("Customization Database is not proper!!" & vbCrLf & " Do you want to Convert data ?")
        End If
    End Sub

    ''' <summary>
    ''' With no node it walks every top-level node; otherwise it walks only the descendants of Node,
    ''' not Node itself. Each node is saved before its subtree.
    ''' </summary>
    Private Sub Save_Customization(Optional ByVal Node As TreeNode = Nothing, Optional ByVal [set] As Integer = 0)
        Dim col As TreeNode
        If (Node Is Nothing) Then
            For Each col In trv_Cstm.Nodes
                ToStr("/" & col.FullPath & "/", 0, 0)
                SaveOption([set], col.Tag(0))
                Save_Customization(col, [set])
            Next
        Else
            For Each nodes As TreeNode In Node.Nodes
                ToStr("/" & nodes.FullPath & "/", 0, 0)
                SaveOption([set], nodes.Tag(0))
                Save_Customization(nodes, [set])
            Next
        End If
    End Sub

    Private Sub onclick_Save(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' The progress maximum is the full node count, matching one SaveOption call per node.
        BeginProgress(0, trv_Cstm.GetNodeCount(True))
        Save_Customization(Nothing, 0)
        EndProgress()
    End Sub

#Region "Customization code 1.3.2.6."
    Private Sub trv_Cstm_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trv_Cstm.AfterCheck
        BeginProgress(0, e.Node.GetNodeCount(True))
        ToStr("/" & e.Node.FullPath & "/", 0, 0)

        Dim g As Integer = 0
        ' Checked maps to 0 and unchecked to 1, the inverse of the load rule. The same flag is
        ' saved for the whole subtree, e.g. unchecking a parent saves 1 for it and for every
        ' descendant.
        If e.Node.Checked = True Then
            SaveOption(0, e.Node.Tag(0))
            g = 0
        Else
            SaveOption(1, e.Node.Tag(0))
            g = 1
        End If
        Save_Customization(e.Node, g)
        EndProgress()
    End Sub

#End Region
End Class
