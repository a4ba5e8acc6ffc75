#Region "Imports"

Imports System.Data.OleDb
Imports System.Xml
Imports RemoteClass
Imports App
#End Region

Public Class frm_ImportXML
#Region "Declaration"
    ''' <summary>
    ''' Opened for the duration of one import in btn_import_Click and closed in its Finally block;
    ''' the SQL statements themselves are sent through objApp, not through this connection.
    ''' </summary>
    Private gcnOLEDB As OleDbConnection

    Private ofd As OpenFileDialog

    ''' <summary>
    ''' Filled once by LoadDataSet when the form loads. GetXMLDataResult, CheckContext and
    ''' GetXMLDataDetail all read its tables by numeric index, so an import started after a failed
    ''' load fails at the first Select.
    ''' </summary>
    Private dsContext As DataSet
    ''' <summary>
    ''' Only carries the command text; the text is handed to objApp.ExecuteNonQueryNew and is never
    ''' executed on an OleDb connection.
    ''' </summary>
    Private cmdClient As OleDbCommand

    ''' <summary>
    ''' Name, value and context reference of the node currently being matched. These are shared
    ''' across recursion levels and overwritten at each node handled.
    ''' </summary>
    Private sNodeName As String
    Private sNodeValue As String
    Private sNodeContextRef As String

    ''' <summary>
    ''' Rows matched to the current node's name; each one drives one insert or update.
    ''' </summary>
    Private drContextRefRate As DataRow()
    ''' <summary>
    ''' Both are set only in GetXMLDataDetail, where the unit code picks the row whose decimal
    ''' setting chooses between update and insert.
    ''' </summary>
    Private sNodeUnitName As String
    Private sNodeDecimal As String

    ''' <summary>
    ''' Incremented only in GetXMLDataDetail and never reset in this form, so it accumulates across
    ''' imports.
    ''' </summary>
    Private iRowInsertCount As Integer

    Private path As String = ""
    ''' <summary>
    ''' Per-import tally rebuilt on every click. Each row stores three fields of a matched row plus
    ''' a running occurrence count in ElementDay5, which becomes the cell number of the next counted
    ''' insert.
    ''' </summary>
    Private dtAccount As DataTable
    ''' <summary>
    ''' Remote gateway for every query and statement; InitialiseConn is called again before each
    ''' request.
    ''' </summary>
    Dim objApp As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
#End Region

    Private Sub frm_ImportXML_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Runs an import. It resets the tally, asks for a file, opens the connection and loads the
    ''' XML. It takes the second element named xsd:schema and passes each child of that element's
    ''' first child to GetXMLDataResult. If there are fewer than two such elements, the lookup fails
    ''' and the Catch shows the message.
    ''' </summary>
    Private Sub btn_import_Click(sender As Object, e As EventArgs) Handles btn_import.Click
        dtAccount = New DataTable
        Dim childElementDay1 As DataColumn = dtAccount.Columns.Add("Difference", Type.GetType("System.Int32"))
        Dim childElementDay3 As DataColumn = dtAccount.Columns.Add("max_Difference", Type.GetType("System.Decimal"))
        Dim childElementDay4 As DataColumn = dtAccount.Columns.Add("min_Difference", Type.GetType("System.Decimal"))
        Dim childElementDay5 As DataColumn = dtAccount.Columns.Add("ElementDay5", Type.GetType("System.Decimal"))
        dtAccount.AcceptChanges()
        ofd = New OpenFileDialog
        Try
            ofd.Filter = ManifestDataHolder.GetString2(422402)
            ' A Return inside Try still runs Finally, which closes only a connection left from an
            ' earlier click.
            If ofd.ShowDialog() = DialogResult.Cancel Then
                Return
            End If
            ' The same connection string is rebuilt for every objApp.InitialiseConn call in this
            ' form.
            gcnOLEDB = New OleDbConnection(AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517))
            gcnOLEDB.Open()
            Dim xmlReaderDoc As XmlDocument = New XmlDocument()
            xmlReaderDoc.Load(ofd.FileName)
            Dim XMLReader As XmlNodeList = xmlReaderDoc.GetElementsByTagName("xsd:schema")
            For Each oXmlNode As XmlNode In XMLReader(1).ChildNodes(0).ChildNodes
                ' XMLテータを取得する
                GetXMLDataResult(oXmlNode)
            Next
            Return
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        Finally
            If gcnOLEDB IsNot Nothing Then
                gcnOLEDB.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks the tree recursively. A node with children is treated only as a container: each child
    ''' with non-blank InnerXml is visited, then the method returns without matching the container
    ''' itself. Because of that filter, empty nested elements are never reached; only childless
    ''' nodes get past this block. Any exception shows a message and abandons the rest of that node
    ''' only.
    ''' </summary>
    Private Sub GetXMLDataResult(ByVal oXmlNode As XmlNode)
        Try
            If oXmlNode.HasChildNodes Then
                If oXmlNode.ChildNodes.Count > 0 Then
                    For Each childNode As XmlNode In oXmlNode.ChildNodes
                        If Trim(childNode.InnerXml) <> "" Then
                            ' XMLテータを取得する
                            GetXMLDataResult(childNode)
                        End If
                    Next
                    Return
                End If
            End If
            sNodeName = oXmlNode.Name
            ' Keeps the part of the name after the first separator. If InStr finds it at position
            ' 4, Mid starts at 5. If it is absent, InStr gives 0, Mid starts at 1 and the whole
            ' name is kept.
            sNodeName = Trim(Mid(sNodeName, InStr(sNodeName, ManifestDataHolder.GetString2(80676)) + 1))
            ' The node is processed only when this filter, the name wrapped in two fixed strings,
            ' finds rows. Rows for the loop below are then fetched with a separately keyed table
            ' index.
            If dsContext.Tables(ManifestKeyHolder.GetInt(304328)).Select(ManifestDataHolder.GetString2(422482) & sNodeName & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                drContextRefRate = dsContext.Tables(ManifestKeyHolder.GetInt(304336)).Select(ManifestDataHolder.GetString2(422482) & sNodeName & ManifestDataHolder.GetString2(12688))
                For Each oRow As DataRow In drContextRefRate
                    sNodeValue = oXmlNode.InnerText
                    ' If the node lacks the attribute, the indexer yields Nothing and .Value
                    ' throws. The Catch below then reports it and skips the remaining rows.
                    sNodeContextRef = Mid(oXmlNode.Attributes(ManifestDataHolder.GetString2(422495)).Value, ManifestKeyHolder.GetInt(304344))
                    sNodeUnitName = Mid(CStr(oRow("標準勘定科目コード")), ManifestKeyHolder.GetInt(304348))
                    ' Takes, from position 8, a length equal to the position of the first
                    ' underscore. For "ABCDEFGHI_J" the underscore is at 10, so Mid(s, 8, 10)
                    ' returns "HI_J".
                    sNodeUnitName = Mid(sNodeUnitName, 8, InStr(sNodeUnitName, "_"))
                    ' Chooses one of three paths per row: a counted insert when CheckContext
                    ' accepts the row's context, a context update when the name appears in another
                    ' table, or a plain insert otherwise. CDbl then CInt accepts text or
                    ' fractional values; CInt rounds half to even, so 2.5 becomes 2.
                    If CheckContext(CInt(CDbl(oRow(ManifestDataHolder.GetString2(26016))))) Then
                        ' Looks up the tally row for this account code. The first occurrence
                        ' inserts with cell 1 and adds a tally row of 1. A later occurrence sends
                        ' the stored count plus one, e.g. "2", and then stores that count, so
                        ' repeats get cells 1, 2, 3 in order.
                        If dtAccount.Select(ManifestDataHolder.GetString2(422516) & oRow(ManifestDataHolder.GetString2(25774))).Length > 0 Then
                            insertSQL(CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(oRow(ManifestDataHolder.GetString2(76156))), CStr(oRow(ManifestDataHolder.GetString2(25774))), sNodeValue, sNodeContextRef, CStr(dtAccount.Select(ManifestDataHolder.GetString2(422516) & oRow(ManifestDataHolder.GetString2(25774)))(0)("ElementDay5") + 1))
                            dtAccount.Select(ManifestDataHolder.GetString2(422516) & oRow(ManifestDataHolder.GetString2(25774)))(0)("ElementDay5") += 1
                        Else
                            insertSQL(CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(oRow(ManifestDataHolder.GetString2(76156))), CStr(oRow(ManifestDataHolder.GetString2(25774))), sNodeValue, sNodeContextRef, 1)
                            ' Rows.Add fills Difference, max_Difference, min_Difference and
                            ' ElementDay5 in that order, converting each value to its column type.
                            dtAccount.Rows.Add(oRow(ManifestDataHolder.GetString2(25774)), oRow(ManifestDataHolder.GetString2(26016)), oRow(ManifestDataHolder.GetString2(46484)), 1)
                        End If
                    ElseIf dsContext.Tables(ManifestKeyHolder.GetInt(304404)).Select(ManifestDataHolder.GetString2(422482) & sNodeName & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                        ' Only two specific context references trigger an update, each mapped to
                        ' its own column name; any other reference does nothing on this path.
                        If sNodeContextRef = ManifestDataHolder.GetString2(42025) Then
                            UpdateContextValue(ManifestDataHolder.GetString2(45037), CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(sNodeValue))
                        ElseIf sNodeContextRef = ManifestDataHolder.GetString2(349754) Then
                            UpdateContextValue(ManifestDataHolder.GetString2(45131), CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(sNodeValue))
                        End If
                    Else
                        insertSQL(CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(oRow(ManifestDataHolder.GetString2(76156))), CStr(oRow(ManifestDataHolder.GetString2(25774))), sNodeValue, sNodeContextRef)
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the row whose id equals contextId, reads its parent id, and returns whether the other
    ''' table has a row matching that parent. If no row has contextId, indexing (0) throws, and the
    ''' exception surfaces in GetXMLDataResult's Catch.
    ''' </summary>
    Private Function CheckContext(ByVal contextId As Integer) As Boolean
        Dim result As Boolean
        Dim parentId As Integer = CInt(dsContext.Tables(ManifestKeyHolder.GetInt(304424)).Select(ManifestDataHolder.GetString2(46450) & contextId)(0)(ManifestDataHolder.GetString2(46484)))
        If dsContext.Tables(ManifestKeyHolder.GetInt(304432)).Select(ManifestDataHolder.GetString2(422482) & parentId & ManifestDataHolder.GetString2(422543)).Length > 0 Then
            result = True
        Else
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Unlike GetXMLDataResult, it recurses into the children and then also processes the node
    ''' itself, so descendants are handled before their parent. Exceptions are swallowed with no
    ''' message.
    ''' </summary>
    Private Sub GetXMLDataDetail(ByVal oXmlNode As XmlNode)
        Try
            If oXmlNode.Name.Contains(ManifestDataHolder.GetString2(422588)) Then
                sNodeName = oXmlNode.Name
            End If
            If oXmlNode.HasChildNodes Then
                For Each childNode As XmlNode In oXmlNode.ChildNodes
                    If Trim(childNode.InnerXml) <> "" Then
                        GetXMLDataDetail(childNode)
                    End If
                Next
            End If
            sNodeName = oXmlNode.Name
            sNodeName = Trim(Mid(sNodeName, InStr(sNodeName, ManifestDataHolder.GetString2(80676)) + 1))
            If dsContext.Tables(ManifestKeyHolder.GetInt(304456)).Select(ManifestDataHolder.GetString2(422482) & sNodeName & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                drContextRefRate = dsContext.Tables(ManifestKeyHolder.GetInt(304464)).Select(ManifestDataHolder.GetString2(422482) & sNodeName & ManifestDataHolder.GetString2(12688))
                For Each oRow As DataRow In drContextRefRate
                    ' This runs before the fields are refreshed below, so it sends the value and
                    ' context reference left by the previously handled node or row.
                    If dsContext.Tables(ManifestKeyHolder.GetInt(304472)).Select(ManifestDataHolder.GetString2(422482) & sNodeName & ManifestDataHolder.GetString2(422543)).Length > 0 Then
                        insertSQL(CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(oRow(ManifestDataHolder.GetString2(76156))), CStr(oRow(ManifestDataHolder.GetString2(25774))), sNodeValue, sNodeContextRef)
                    End If
                    sNodeValue = oXmlNode.InnerText
                    sNodeContextRef = Mid(oXmlNode.Attributes(ManifestDataHolder.GetString2(422495)).Value, ManifestKeyHolder.GetInt(304480))
                    sNodeUnitName = Mid(CStr(oRow("標準勘定科目コード")), ManifestKeyHolder.GetInt(304484))
                    sNodeUnitName = Mid(sNodeUnitName, 8, InStr(sNodeUnitName, "_"))
                    ' Reads the decimal setting from the first unit row whose filter matches the
                    ' extracted unit code; if none matches, indexing (0) throws and the node is
                    ' silently abandoned.
                    sNodeDecimal = CStr(dsContext.Tables(ManifestKeyHolder.GetInt(304492)).Select(ManifestDataHolder.GetString2(230623) & sNodeUnitName)(0)(ManifestDataHolder.GetString2(422655)))
                    ' Two decimal settings lead to a context update, and a third to a counted
                    ' plain insert; any other setting skips the row.
                    If sNodeDecimal = ManifestDataHolder.GetString2(43489) Or sNodeDecimal = ManifestDataHolder.GetString2(43513) Then
                        If sNodeContextRef = ManifestDataHolder.GetString2(42025) Then
                            UpdateContextValue(ManifestDataHolder.GetString2(45037), CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(sNodeValue))
                        ElseIf sNodeContextRef = ManifestDataHolder.GetString2(349754) Then
                            UpdateContextValue(ManifestDataHolder.GetString2(45131), CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(sNodeValue))
                        End If
                    ElseIf sNodeDecimal = ManifestDataHolder.GetString2(44539) Then
                        ' Incremented before the insert runs, so it also counts inserts that later
                        ' report failure.
                        iRowInsertCount += 1
                        insertSQL(CDbl(oRow(ManifestDataHolder.GetString2(75992))), CDbl(oRow(ManifestDataHolder.GetString2(76156))), CStr(oRow(ManifestDataHolder.GetString2(25774))), sNodeValue, sNodeContextRef)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends two statements, each after its own InitialiseConn. The first is built from the column
    ''' name and context id, the second from the column, the id and the value. A reported failure of
    ''' the first only shows a message; the second still runs.
    ''' </summary>
    Private Sub UpdateContextValue(ByVal _columnName As String, ByVal _contextId As Double, ByVal _value As Double)
        Try
            cmdClient = New OleDbCommand
            cmdClient.CommandText = ManifestDataHolder.GetString2(48987) & _columnName & ManifestDataHolder.GetString2(422668) & _contextId
            objApp.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetIPAddress(), ManifestKeyHolder.GetInt(304536))
            ' Shows LastMessage unless the call returns the expected code and LastMessage is
            ' blank. VB And evaluates every operand, so ExecuteNonQueryNew always runs.
            If Not CBool(objApp.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmdClient.CommandText, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(304540) And Trim(AppSettings.LastMessage) = "" And Trim(AppSettings.LastMessage) = "") Then
                Dim dialog As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
            cmdClient = New OleDbCommand
            cmdClient.CommandText = ManifestDataHolder.GetString2(422697) & _columnName & ManifestDataHolder.GetString2(422722) & _contextId & ManifestDataHolder.GetString2(4555) & _value & ManifestDataHolder.GetString2(43345)
            objApp.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetIPAddress(), ManifestKeyHolder.GetInt(304596))
            If Not CBool(objApp.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmdClient.CommandText, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(304600) And Trim(AppSettings.LastMessage) = "") Then
                Dim msg As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one insert statement by concatenation. Occurrences of a fixed string in the text
    ''' value and the context reference are first replaced by another. For account codes containing
    ''' a marker, a further string is stripped from the value.
    ''' </summary>
    Private Sub insertSQL(ByVal _contextId As Double, ByVal _subjectId As Double, ByVal _AccountCode As String, ByVal _TextValue As String, ByVal _contentRef As String)
        Try
            cmdClient = New OleDbCommand
            If _TextValue.Contains(ManifestDataHolder.GetString2(12688)) Then
                _TextValue = _TextValue.Replace(ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(157363))
            End If
            If _AccountCode.Contains(ManifestDataHolder.GetString2(142778)) Then
                _TextValue = _TextValue.Replace(ManifestDataHolder.GetString2(6934), "")
            End If
            _contentRef = Replace(_contentRef, ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(157363))
            cmdClient.CommandText = ManifestDataHolder.GetString2(422775) & _contextId & ManifestDataHolder.GetString2(4555) & _subjectId & ManifestDataHolder.GetString2(286000) & _AccountCode & ManifestDataHolder.GetString2(57649) & _TextValue & ManifestDataHolder.GetString2(57649) & _contentRef & ManifestDataHolder.GetString2(322526)
            objApp.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetIPAddress(), ManifestKeyHolder.GetInt(304664))
            If Not CBool(objApp.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmdClient.CommandText, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(304668) And Trim(AppSettings.LastMessage) = "") Then
                Dim dialog As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the five-argument overload, with the cell number appended. Callers pass either the
    ''' literal 1, converted to "1", or the tally count plus one as text.
    ''' </summary>
    Private Sub insertSQL(ByVal _contextId As Double, ByVal _subjectId As Double, ByVal _AccountCode As String, ByVal _TextValue As String, ByVal _contentRef As String, ByVal _Cells As String)
        Try
            cmdClient = New OleDbCommand
            If _TextValue.Contains(ManifestDataHolder.GetString2(12688)) Then
                _TextValue = _TextValue.Replace(ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(157363))
            End If
            If _AccountCode.Contains(ManifestDataHolder.GetString2(142778)) Then
                _TextValue = _TextValue.Replace(ManifestDataHolder.GetString2(6934), "")
            End If
            _contentRef = Replace(_contentRef, ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(157363))
            ' Uses its own statement prefix, and the cell number is placed between two extra fixed
            ' strings after the context reference.
            cmdClient.CommandText = ManifestDataHolder.GetString2(422931) & _contextId & ManifestDataHolder.GetString2(4555) & _subjectId & ManifestDataHolder.GetString2(286000) & _AccountCode & ManifestDataHolder.GetString2(57649) & _TextValue & ManifestDataHolder.GetString2(57649) & _contentRef & ManifestDataHolder.GetString2(147265) & _Cells & ManifestDataHolder.GetString2(43345)
            objApp.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetIPAddress(), ManifestKeyHolder.GetInt(304740))
            If Not CBool(objApp.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmdClient.CommandText, AppSettings.LastMessage, Nothing) = ManifestKeyHolder.GetInt(304744) And Trim(AppSettings.LastMessage) = "") Then
                Dim dialog As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on form Load and fills dsContext with two remote fetches, using request ids 101 and
    ''' 102, before any import can start.
    ''' </summary>
    Private Sub LoadDataSet(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Fill data
            dsContext = New DataSet
            ' Later lookups address dsContext tables by numeric index, so changing the order or
            ' number of these fetches can shift which table each index reaches.
            objApp.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetIPAddress(), 101)
            objApp.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(423103), AppSettings.LastMessage, dsContext, ManifestDataHolder.GetString2(20559))
            objApp.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetIPAddress(), 102)
            objApp.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(423164), AppSettings.LastMessage, dsContext, ManifestDataHolder.GetString2(82950))
            ' A failed fetch does not throw; it leaves its message in LastMessage.
            If Trim(AppSettings.LastMessage) <> "" Then
                Dim dialog As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
