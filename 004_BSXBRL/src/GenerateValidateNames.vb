''' <summary>
''' Names the XBRL generation, error-report and pending-issue forms use bare that no file of the
''' source declares, written from their callers. A table or column name is its own name (or the
''' shipped schema's where it names one of its tables); a message text the source does not give
''' stays empty.
''' </summary>
Public Module GenerateValidateNames
    ' frm_PendingIssues.vb: the tables and columns of the pending-issue DataSet (RemoteServer.GetPendingDataSet).
    Public Const TBL_PENDING_ISSUE As String = "PendingIssues", tn_Pending_Issue As String = "PendingIssues", TN_Re_P_L_Stmt_SE As String = "TN_Re_P_L_Stmt_SE"
    Public Const cn_Status As String = "status", cn_table_ID As String = "cn_table_ID", cn_Description As String = "cn_Description", cn_nofield As String = "cn_nofield"
    Public Const cn_Accounting_Statement_Desc As String = "cn_Accounting_Statement_Desc", cn_Number_Of_Rows As String = "cn_Number_Of_Rows", cn_Upload_Code As String = "cn_Upload_Code"
    Public Const ENTRY_SHEET As String = "", OPTION_SHEET As String = "", Else_IF_With_Space As String = ""
    ''' <summary>Save_Pending_Issues skips the rows whose particulars text contains "select".</summary>
    Public Const Str_Select_Value As String = "select"
    Public Const str_Ignore As String = "", str_Issue_Raised As String = ""
    ''' <summary>RemoteServer.PendingIssueExists counts status 0 as pending, so a resolved issue is 1.</summary>
    Public Const Issue_Resolved As Integer = 1

    ' frm_PendingIssuesOld.vb
    Public XBRL_ReportId As Integer
    Public Function GetcomboCol(ByVal column As DataGridViewComboBoxColumn) As DataGridViewComboBoxColumn
        Return column
    End Function

    ''' <summary>The older form's names for the company connection that AppSettings keeps.</summary>
    Public Class Share
        Public Shared Property DestinationSql As String
            Get
                Return App.AppSettings.Connection
            End Get
            Set(ByVal value As String)
                App.AppSettings.Connection = value
            End Set
        End Property
        Public Shared ReadOnly Property SqlServerUserConString As String
            Get
                Return App.AppSettings.ConnectionString & App.AppSettings.SourcePath
            End Get
        End Property
        Public Shared Property DstConnection As String
            Get
                Return App.AppSettings.ConnectionStatus
            End Get
            Set(ByVal value As String)
                App.AppSettings.ConnectionStatus = value
            End Set
        End Property
    End Class
    ' frm_GenerateXml2011: the company's FAEntry rows are keyed by the open year and company.
    Public ReadOnly Property Yearid As Integer
        Get
            Return App.AppSettings.Current
        End Get
    End Property
    Public ReadOnly Property cocode As String
        Get
            Return App.AppSettings.CompanyId
        End Get
    End Property
    Public Const HELPMSG As String = "", HEADINGMSG As String = "", dbselectionQuery As String = "", MTNameSpace As String = ""
    Public Const tblElements As String = "tblElements", Tbl_FSNotes As String = "Tbl_FSNotes", frmcalculate As String = "frmcalculate"
    ''' <summary>Tree columns named by the caller (DataGridView cells take a column name as well as an index).</summary>
    Public Const VAL_Current_Year As String = "VAL_Current_Year", VAl_Previous_Year As String = "VAl_Previous_Year"
    ''' <summary>The text-block rows frm_GenerateXml2011 adds for notes.</summary>
    Public dsDefinitions As New DataSet
    ''' <summary>The application folder, which RemoteServer.InitialiseConn takes third.</summary>
    Public Function ConnString() As String
        Return App.AppPaths2.GetAppPath()
    End Function
    Public Class common_base
        Public Shared Function GetConnStr() As String
            Return App.AppPaths2.GetAppPath()
        End Function
    End Class
    Public Class modGlobal
        Public Shared Function itBeginsWith(ByVal text As String, ByVal start As String) As Boolean
            Return text IsNot Nothing AndAlso start IsNot Nothing AndAlso text.StartsWith(start)
        End Function
    End Class
    Public Class bool
        Public Shared Function CreateHash() As Hashtable
            Return New Hashtable
        End Function
    End Class
    Public Function ReplaceBaseName(ByVal name As String) As String
        Return name
    End Function
    ''' <summary>An element's name without its namespace prefix: "in-gaap:tangible-assets" gives "tangible-assets".</summary>
    Public Function GetElementId(ByVal element As Object) As String
        Dim s As String = App.SessionState.Clean(element)
        Return s.Substring(s.LastIndexOf(":"c) + 1)
    End Function
    Public Function AlternateId(ByVal element As Object, ByVal ns As String) As String
        Return GetElementId(element)
    End Function
    Public Function Getxbrlid(ByVal id As Object) As String
        Return App.SessionState.Clean(id)
    End Function
    Public Function CreateId(ByVal id As String) As String
        Return id
    End Function
    ''' <summary>The id (first cell) of the node's parent; "" at the top level.</summary>
    Public Function Parentid(ByVal node As AdvancedDataGridView.TreeGridNode) As String
        If node.Parent Is Nothing OrElse node.Parent.Cells.Count = 0 Then Return ""
        Return App.SessionState.Clean(node.Parent.Cells(0).Value)
    End Function
    ' frm_GenerateXmlNewCi
    Public Const DateErrMsg As String = "", DateErrMsg1 As String = ""
    ''' <summary>The rounding level's name, in the order frm_TagTrial's level-of-rounding list gives them; "" outside it.</summary>
    Public Function DisplayableFormOfLvlUnit(ByVal level As Integer) As String
        Dim names() As String = {"None", "Actual", "Units", "Hundreds", "Thousands", "Lakhs", "Crores", "Millions"}
        If level < 0 OrElse level >= names.Length Then Return ""
        Return names(level)
    End Function
    ''' <summary>Closes every wait dialog still open, on the thread that owns it.</summary>
    Public Sub CloseWaitDialogInvk()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf f Is frm_wait Then
                If f.InvokeRequired Then f.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf f.Close)) Else f.Close()
            End If
        Next
    End Sub
End Module
