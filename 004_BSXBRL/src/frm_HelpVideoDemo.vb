' Form that lists demo videos from a remote data source in a grid and opens a row's link on
' request. On load it opens a connection, fetches a DataSet and fills the grid from its
' "Search_VideoDemo" table. Clicking the label cell in the third column starts the link held in
' the second column. Escape or Button2 closes the form through RtnDestroyHandle.
Option Compare Text
Imports RemoteClass

Public Class frm_HelpVideoDemo
    Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Dim RS As New RemoteServer
    ''' <summary>
    ''' Replaced by setcolumn; DataGrid reads it afterwards, so setcolumn must run first.
    ''' </summary>
    Dim Data_Ds As New DataSet
    Private Sub setcolumn()
        Try
            Data_Ds = New DataSet
            RS.InitialiseConn(Connection, ConnectionString & SourcePath, DBPath, ConntionType)
            Data_Ds = RS.GetSearchData(Connection, ConnectionStatus)
        Catch ex As Exception
            Dim dr As DialogResult = MessageBox.Show(DbDirRemote(ClientErr) & ex.Message)
        End Try

    End Sub
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles Me.Load
        WebCaptionForm1.CaptionLabel.Text = "สาธิตการใช้งานระบบ"
        setcolumn()
        DataGrid()
    End Sub
    Private Sub DataGrid()
        Try
            ' If the fetch failed or the table is absent, this lookup throws and the catch shows
            ' the message instead.
            If Data_Ds.Tables("Search_VideoDemo").Rows.Count > 0 Then

                ' An empty filter selects every row, sorted ascending by Values1.
                Dim dr_item() As DataRow = Data_Ds.Tables("Search_VideoDemo").Select("", "Values1")
                Dim item As DataRow
                For Each item In dr_item
                    Dim sel_index As Integer = Grd_VideoDemo.Rows.Add()
                    Dim row As DataGridViewRow = Grd_VideoDemo.Rows(Grd_VideoDemo.Rows.Count - 1)
                    row.Cells(0).Value = CStr(item("กระทู้"))
                    row.Cells(1).Value = CStr(item("แนะนำลิงค์"))
                    ' This fixed label is what the click handler checks before opening the link.
                    row.Cells(2).Value = "ตัวอย่าง"
                    row.Cells(3).Value = CStr(item("ภาษาอังกฤษ"))
                Next
            End If
        Catch ex As Exception
            Dim o As MsgBoxResult = MsgBox(DbDirRemote(EventErr) & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub frm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            RtnDestroyHandle(Me)
        End If
    End Sub

    Private Sub Grd_VideoDemo_MouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grd_VideoDemo.CellMouseClick
        Try
            ' Option Compare Text makes this label match case-insensitive.
            If CStr(Grd_VideoDemo.CurrentCell.Value) = "ตัวอย่าง" And Grd_VideoDemo.CurrentCell.ColumnIndex = 2 Then
                ' The link text from the second column of the clicked row is passed to
                ' Process.Start.
                Dim IE As Process = Process.Start(CStr(Grd_VideoDemo.CurrentCell.OwningRow.Cells(1).Value))
            End If
        Catch ex As Exception
            Dim o As MsgBoxResult = MsgBox(DbDirRemote(GenericDetailErr) & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RtnDestroyHandle(Me)
    End Sub

End Class
