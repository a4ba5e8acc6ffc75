' Lists the documents stored in a company's document database and opens one in the shared docked
' document form. On load, or when Enter is pressed, LoadList queries Documents grouped by logical
' name and taxonomy and decompresses the reply into dtFiles. post_DocList then rebuilds the list
' view from that table. Double-clicking a selected item makes OpendDoc fetch that taxonomy's rows
' from a different source database. It writes the first row's binary document to a .qfcd file
' under a freshly recreated Files folder and hands its id, file name, taxonomy and list number to
' frm_Doc.
Imports System.IO
Imports RemoteClass
Imports App
Public Class frm_ListOfDocs
    ''' <summary>
    ''' One server object serves both queries and is re-initialised before each with a different
    ''' connection string.
    ''' </summary>
    Dim objServer As New RemoteServer
    Dim dtFiles As DataTable
    Dim WorkingPath As String = AppPaths2.GetWorkingPath()
    Dim TimeOut As Integer = gTimeOut
    Private Sub OpendDoc()
        SessionState.ToStr("In OpendDoc")
        Dim dsTemp As DataSet = New DataSet()
        objServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, WorkingPath, TimeOut)
        ' Sub-item 1 holds the taxonomy. Doubling single quotes keeps a name containing an
        ' apostrophe inside the SQL literal.
        objServer.GetDataSet(AppSettings.Connection, "Select * from Documents where Taxonomy='" & lst_Docs.SelectedItems(0).SubItems(1).Text.Replace("'", "''") & "'", AppSettings.ConnectionStatus, dsTemp, "FileHandling")
        ' Deleting the folder with its contents clears earlier documents. If the delete fails, the
        ' error is ignored and the existing folder is reused.
        If (Directory.Exists(WorkingPath & "\Files") = True) Then
            Try
                System.IO.Directory.Delete(WorkingPath & "\Files", True)

            Catch ex As Exception
            End Try
        End If
        If (Directory.Exists(WorkingPath & "\Files") = False) Then
            Dim di As DirectoryInfo = Directory.CreateDirectory(WorkingPath & "\Files")
        End If

        ' Both branches exit after the first row, so only one document is written and opened.
        ' Errors go to a message box, and an empty result opens nothing.
        For Each row As DataRow In dsTemp.Tables(0).Rows
            Try
                SessionState.ToStr("Before Writing File on the Client")
                Using objFile As FileStream = New FileStream(CStr(WorkingPath & "\Files\" & row("Taxonomy") & ".qfcd"), FileMode.Create)
                    Dim fileData As Byte() = CType(row("Document"), Byte())
                    objFile.Write(fileData, 0, fileData.Length)
                    objFile.Close()
                End Using
                Dim ded = Path.GetFileName(CStr(WorkingPath & "\Files\" & row("Taxonomy") & ".qfcd"))
                ' A single frm_Doc lives in FormRegistry. A new one is created and docked as a
                ' document tab only when none exists or it was disposed; otherwise the open one
                ' just receives the new document.
                If FormRegistry.DocForm Is Nothing OrElse FormRegistry.DocForm.IsDisposed Then
                    FormRegistry.DocForm = New frm_Doc()
                    ' Val reads back the running number post_DocList put in the item's first
                    ' column.
                    FormRegistry.DocForm.SendOption1(CInt(row("DocAutoID")), ded, CStr(row("Taxonomy")), CInt(Val(lst_Docs.SelectedItems(0).Text)))
                    FormRegistry.DocForm.Show(FormRegistry.MdiForm.DockPanel1, WeifenLuo.WinFormsUI.Docking.DockState.Document)
                Else
                    Dim exists = FormRegistry.DocForm.Visible
                    FormRegistry.DocForm.SendOption1(CInt(row("DocAutoID")), ded, CStr(row("Taxonomy")), CInt(Val(lst_Docs.SelectedItems(0).Text)))
                End If
                Dim exists1 = FormRegistry.DocForm.Visible
                Exit For
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error")
                Exit For
            Finally
            End Try

        Next

    End Sub

    Private Sub post_DocList()
        Dim autoid As Int32 = 0
        lst_Docs.Items.Clear()

        For Each row As DataRow In dtFiles.Rows
            ' The number is a 1-based display position, not a database key, and is reassigned on
            ' every refill.
            autoid = autoid + 1
            Dim li As ListViewItem
            li = New ListViewItem(autoid.ToString())
            Dim lvsc2 As ListViewItem.ListViewSubItem = li.SubItems.Add(SessionState.Clean(row("Taxonomy")))
            Dim lvsc3 As ListViewItem.ListViewSubItem = li.SubItems.Add(SessionState.Clean(row("Documents")))
            Dim lvsc4 As ListViewItem.ListViewSubItem = li.SubItems.Add(SessionState.Clean(row("Created")))

            Dim lv = lst_Docs.Items.Add(li)
        Next

    End Sub
    Private Sub LoadList()
        objServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "DL", WorkingPath, TimeOut)
        ' BOOK entry points are shown as GAAP TAXONOMY, documents is an empty binary placeholder,
        ' and Created is the latest time in each group.
        Dim byt As Byte() = objServer.GetDataTableNew(AppSettings.Connection, "select document,case when entrypoint='BOOK' then 'GAAP TAXONOMY' else Entrypoint End as Taxonomy, " & _
                " Cast('' as varbinary(max)) as documents, max(time) as Created , documentlogicalname as autoid   from Documents group by documentlogicalName,document,entrypoint order by taxonomy ", AppSettings.ConnectionStatus)
        ' The server returns the table as compressed bytes, which are decoded here before
        ' post_DocList reads them.
        dtFiles = WebControlCS.DataSetCodec.DecompressDataTable(byt, 0)
    End Sub

    Public Sub frm_ListOfDocs_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose(False)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub frm_ListOfDocs_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Docs.MouseDoubleClick
        If lst_Docs.SelectedItems.Count > 0 Then
            OpendDoc()
        End If
    End Sub

    ''' <summary>
    ''' Enter re-queries the database and rebuilds the list, discarding the current selection.
    ''' </summary>
    Private Sub frm_ListOfDocs_KeyEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            LoadList()
            post_DocList()
        End If
    End Sub

    Private Sub frm_ListOfDocs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadList()
        post_DocList()
    End Sub
End Class
