' Loads a notes data set from a remote server and writes single elements back to it. SendOption
' runs InitNotes, which connects, fetches the word data, then swaps in a freshly fetched
' gen-config table. SaveData updates one element's Data and then copies the updated row into
' Element_History, with both statements sharing one command's parameters.
Imports App

Public Class frm_NotesTagging
    Inherits WebDock.DockContent
    Public ModelDataSet As DataSet
    Dim objWebService As New RemoteClass.RemoteServer()

    Sub New()
        InitializeComponent()
    End Sub

    Public Sub SendOption()
        InitNotes()
    End Sub
    ''' <summary>
    ''' Returns True only when both statements succeed. Any server message is shown and yields
    ''' False, and a failed update skips the history insert.
    ''' </summary>
    Public Function SaveData(ByVal _ElementName As String, ByVal _Data As String) As Boolean
        Dim oCmd As New OleDbCommand()
        ' Parameters bind by position: the update names @Data before @ElementName.
        oCmd.Parameters.AddWithValue(glb_FB_Parameter & "Data", _Data)
        oCmd.Parameters.AddWithValue(glb_FB_Parameter & "ElementName", _ElementName)
        oCmd.Parameters.AddWithValue(glb_FB_Parameter & "UserId", CStr(DefaultDateFormat))
        Dim sql As String = "Update Elements_Master set Data=@Data Where ElementName=@ElementName"
        Dim lobjRet As Object = objWebService.ExecuteNonQueryNew(ReportSubtitle,
                                            sql, LastMessage, GetLobParameter(oCmd))
        If LastMessage <> "" Then
            Dim dlgResult As DialogResult = MessageBox.Show(LastMessage)
            Return False
        End If
        ' Runs only after the update succeeds, so the history row holds the newly saved Data; it
        ' reuses oCmd to bind the same ElementName, which comes first once @Data is dropped.
        oCmd.Parameters.RemoveAt(0)
        sql = "insert into Element_History Select * from Elements_Master Where ElementName=@ElementName"
        lobjRet = objWebService.ExecuteNonQueryNew(ReportSubtitle,
                                        sql, LastMessage, GetLobParameter(oCmd))
        ' A zero result from the insert counts as failure even with no message, for example when
        ' no Elements_Master row matched the name.
        If lobjRet = 0 Or LastMessage <> "" Then
            Dim dlgResult As DialogResult = MessageBox.Show(LastMessage)
            Return False
        End If
        Return True
    End Function

    Sub InitNotes()
        Try
            ' Reset first, so if a later step throws, the form holds an empty data set rather than
            ' the previous one.
            ModelDataSet = New DataSet()
            objWebService.InitialiseConn(ReportSubtitle, ReportFileName & InputFile, GetFBPath(), ExportType.PortableXBRL)
            ' Portable XBRL gets a data set back directly; other types get compressed bytes that
            ' are decoded from offset 0.
            If XBRL.Type = ExportType.PortableXBRL Then
                ModelDataSet = objWebService.GetWordDataSet(ReportSubtitle, LastMessage)
            Else
                ModelDataSet = WebControlCS.DataSetCodec.DecompressDataSet(objWebService.GetWordData(ReportSubtitle, LastMessage), 0)
            End If
            Dim C As Byte() = objWebService.GetDataTableNew(ReportSubtitle, sql_gen_config, LastMessage)
            Dim dtGenConfig As DataTable = WebControlCS.DataSetCodec.DecompressDataTable(C, 0)
            ' Naming the table makes the Contains check below match it. Removing any existing copy
            ' first keeps Tables.Add from failing on a duplicate name.
            dtGenConfig.TableName = sql_gen_config
            If ModelDataSet.Tables.Contains(sql_gen_config) Then
                ModelDataSet.Tables.Remove(sql_gen_config)
                ModelDataSet.AcceptChanges()
            End If
            ModelDataSet.Tables.Add(dtGenConfig)
        Catch exp As Exception
            Dim dlgResult As DialogResult = MessageBox.Show(exp.Message)
        End Try
    End Sub
    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose(True)
    End Sub
End Class
