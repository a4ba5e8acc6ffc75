' A form for reviewing pending element-tree entries and managing the rejection remarks attached to
' each one. On first display, a one-shot timer loads a dataset from the remote server and builds a
' tree from the element master table. Clicking a node lists its remarks. Clicking a remark loads
' it for editing, and the add button then either inserts a new remark or updates the selected one.
' After each successful save, the whole dataset is reloaded and the list is refreshed.
Imports System.Data.OleDb
Imports App
Public Class frm_PendingMaster
    ''' <summary>
    ''' Holds the most recently loaded dataset, which every tree and list view reads from and which
    ''' Getdata replaces.
    ''' </summary>
    Dim ds As DataSet
    Dim m As New RemoteClass.RemoteServer
    ''' <summary>
    ''' True only while an existing remark is loaded for editing, which makes btn_Add update it
    ''' instead of inserting a new one.
    ''' </summary>
    Dim isNew As Boolean = False
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Expand_Click()
        trv_EntryMod.Nodes.Clear()

        Dim nm0 As TreeNode = New TreeNode("All Body Tags")
        Dim nm1 As Integer = trv_EntryMod.Nodes.Add(nm0)
        ' Top-level rows are those whose statement name is the literal root text. Every deeper
        ' level is matched by parent id instead.
        Dim ndsx() As DataRow = ds.Tables("Fnstmt_ELEMENT_MASTER").Select("FN_STATEMENT_NAME_EL = 'All Body Tags'")
        For i As Integer = 0 To ndsx.Length - 1
            Dim dr As DataRow = ndsx(i)
            Dim ndnw As TreeNode = nm0.Nodes.Add(SessionState.Clean(dr("FN_ELEMENT_EL")))
            ndnw.Name = SessionState.Clean(dr("FN_ID_EL"))
            IteraterViewIssues(ndnw)
        Next
        trv_EntryMod.Nodes(0).ExpandAll()
    End Sub
    Private Sub IteraterViewIssues(ByVal nm0 As TreeNode)
        ' A child row names its parent's FN_ID_EL in FN_STATEMENT_NAME_EL. For example, the rows
        ' under the node named 12 are those whose statement name is 12.
        Dim ndsx() As DataRow = ds.Tables("Fnstmt_ELEMENT_MASTER").Select(FilterBuilder.BuildFilter("FN_STATEMENT_NAME_EL", nm0.Name))
        For i As Integer = 0 To ndsx.Length - 1
            Dim dr As DataRow = ndsx(i)
            Dim ndnw As TreeNode = nm0.Nodes.Add(SessionState.Clean(dr("FN_ELEMENT_EL")))
            ndnw.Name = SessionState.Clean(dr("FN_ID_EL"))
            IteraterViewIssues(ndnw)
        Next
    End Sub
    Private Sub IterateViewRemark(ByVal val As Integer)
        lst_issues.Items.Clear()
        Dim ndsx() As DataRow = ds.Tables("TaxonomyModificationRejection").Select(FilterBuilder.BuildFilter("ModificationId", CStr(val)))
        For i As Integer = 0 To ndsx.Length - 1
            Dim dr As DataRow = ndsx(i)
            Dim lvi As ListViewItem = New ListViewItem(SessionState.Clean(dr("Remark")))
            lvi.Tag = SessionState.Clean(dr("ModificationRejectionId"))
            Dim lvi0 As ListViewItem = lst_issues.Items.Add(lvi)
        Next
    End Sub
    Private Sub trv_EntryMod_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles trv_EntryMod.NodeMouseClick
        ResetRemark()
        txt_Cat.Text = e.Node.Text
        txt_Cat.Tag = e.Node.Name
        ' The root node has no Name, and Val of an empty string is 0, so clicking the root lists
        ' the remarks stored with ModificationId 0.
        IterateViewRemark(CInt(Val(e.Node.Name)))
    End Sub

    Private Sub Getdata()

        ds = New DataSet
        m.InitialiseConn(AppSettings.Connection, Replace(LCase(AppSettings.ReportPath), "", ""), Application.StartupPath, 0)
        ds = m.GetPendingDataSet(AppSettings.Connection, AppSettings.ConnectionStatus)

    End Sub

    Private Sub frm_PendingMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loading is deferred to the first timer tick so that the form can appear before the
        ' remote call runs.
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is switched off first so that the load and tree build happen only once.
        Timer1.Enabled = False
        Getdata()
        Expand_Click()
    End Sub

    Private Sub btn_Add_Click(sender As Object, e As EventArgs) Handles btn_Add.Click
        If Not isNew Then
            ' Inserting needs a selected non-root node. The root's empty tag evaluates to 0, so in
            ' that case nothing happens.
            If Val(SessionState.Clean(txt_Cat.Tag)) <> 0 Then
                Dim sqry As String = " insert into TaxonomyModificationRejection Values(@REMARK,@MID)"

                Dim cmd As OleDbCommand = New OleDbCommand
                Dim p1 As OleDbParameter = cmd.Parameters.AddWithValue("@REMARK", txt_Desc.Text)
                Dim p3 As OleDbParameter = cmd.Parameters.AddWithValue("@MID", Val(txt_Cat.Tag))
                m.InitialiseConn(AppSettings.Connection, Replace(LCase(AppSettings.ReportPath), "", ""), Application.StartupPath, 0)
                ' The save counts as successful only if it affects a nonzero row count and leaves
                ' ConnectionStatus blank. Both checks are evaluated.
                If CInt(m.ExecuteNonQueryNew(AppSettings.Connection, sqry, AppSettings.ConnectionStatus, SessionState.GetParameters(cmd))) <> 0 And Trim(AppSettings.ConnectionStatus) = "" Then
                    Getdata()
                    IterateViewRemark(CInt(Val(txt_Cat.Tag)))
                    ResetRemark()
                End If
            End If
        Else
            ' The update targets the remark whose ModificationRejectionId was copied into
            ' txt_Desc.Tag.
            Dim sqry As String = FilterBuilder.BuildFilter(" update TaxonomyModificationRejection set ", CStr(txt_Desc.Tag))

            Dim cmd As OleDbCommand = New OleDbCommand
            Dim p1 As OleDbParameter = cmd.Parameters.AddWithValue("@REMARK", txt_Desc.Text)
            m.InitialiseConn(AppSettings.Connection, Replace(LCase(AppSettings.ReportPath), "", ""), Application.StartupPath, 0)
            If CInt(m.ExecuteNonQueryNew(AppSettings.Connection, sqry, AppSettings.ConnectionStatus, SessionState.GetParameters(cmd))) <> 0 And Trim(AppSettings.ConnectionStatus) = "" Then
                Getdata()
                IterateViewRemark(CInt(Val(txt_Cat.Tag)))
                ResetRemark()
            End If

        End If
    End Sub
    Private Sub ResetRemark()
        isNew = False
        txt_Desc.Text = ""
        txt_Desc.Tag = Nothing
    End Sub
    ''' <summary>
    ''' A remark can be picked for editing only while a category is selected.
    ''' </summary>
    Private Sub lst_issues_MouseClick(sender As Object, e As MouseEventArgs) Handles lst_issues.MouseClick
        If lst_issues.SelectedItems.Count > 0 And Trim(SessionState.Clean(txt_Cat.Tag)) <> "" Then
            isNew = True
            txt_Desc.Text = lst_issues.SelectedItems(0).Text
            txt_Desc.Tag = lst_issues.SelectedItems(0).Tag
        End If
    End Sub
End Class
