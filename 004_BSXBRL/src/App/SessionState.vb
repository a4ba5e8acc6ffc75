Imports BSXBRL
Namespace Global.App
''' <summary>
''' Gathers shared, late-bound helpers for a Windows Forms program into one module: state fields,
''' text conversion and quoting for SQL, LIKE and XPath literals, turning command parameters into
''' bytes, Base64 path decoding, DataSet cleanup, progress state, and small UI, network and file
''' utilities. Almost every text helper passes through Clean and ToStr. Most public members are
''' one-line wrappers around a single worker, so changing a worker changes every wrapper that calls
''' it. Progress lives in four public fields that StartProgress fills and EndProgress clears, so
''' each start-style call should be paired with an end-style call. Arguments are typed Object and
''' resolved at run time, so a wrong type fails only when the call runs.
''' </summary>
Module SessionState
    ''' <summary>
    ''' These have no declared type, so they hold Object, accept any value, and start as Nothing.
    ''' </summary>
    Public UserData = Nothing
    Public ExtraData = Nothing
    ' ตัวแปรสำหรับควบคุม Tooltip
    Private toolTip As New System.Windows.Forms.ToolTip
    ' ตัวแปร การส่งค่าระหว่าง eXForm และระบบ
    Public ResultList As ArrayList
    ' ------------------ Loop URL กรณีที่เป็น SSL และ User ต้อง Authen & Pass -------------------
    Private cookieContainer As System.Net.CookieContainer
    Private webRequest As System.Net.HttpWebRequest
    Private webResponse As System.Net.HttpWebResponse
    Private responseCookies As System.Net.CookieContainer
    ''' <summary>
    ''' Starts as Nothing, like ResultList, so a list must be assigned before adding items.
    ''' </summary>
    Public CachedResults As ArrayList
    Private loginId As String ' login id
    Private loginPassword As String ' login pass
    ''' <summary>
    ''' TableHolder is a reference type, so code that is handed a holder can put a new table in Data
    ''' and the caller sees that table through its own reference.
    ''' </summary>
    Public Class TableHolder
        ''' <summary>
        ''' Data is Nothing until a table is assigned.
        ''' </summary>
        Public Property Data() As System.Data.DataTable
    End Class
    ' ---- Added helpers: values, quoting, command payloads, progress state ----
    Public ProgressText As String = "", ProgressValue As Integer, ProgressMaximum As Integer, ProgressActive As Boolean

    ''' <summary>DBNull or Nothing become ""; any other value as text.</summary>
    Public Function Clean(Optional ByVal value As Object = Nothing) As String
        ' Nothing and DBNull are checked before CStr so both read as an empty string; for example,
        ' a null database field gives "" and never reaches the conversion.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    ''' <summary>Text of a value; with a DataSet it drops the empty tables; with three arguments it sets the status text and progress.</summary>
    Public Function ToStr(Optional ByVal value As Object = Nothing, Optional ByVal a As Object = Nothing, Optional ByVal b As Object = Nothing) As String
        ' A DataSet is handled first. Its empty tables after the table named by a are removed in
        ' place, and the result is always "", so b has no effect for a DataSet.
        If TypeOf value Is DataSet Then RemoveEmptyTables(value, a) : Return ""
        ' Only a non-Nothing third argument makes this a progress update, with value as the status
        ' text, a as the position and b as the maximum. For example, ToStr("Loading", 3, 10) sets
        ' ProgressText "Loading", ProgressValue 3, ProgressMaximum 10 and ProgressActive True, and
        ' still returns "Loading".
        If b IsNot Nothing Then UpdateFindkey(value, a, b)
        Return CStr(Clean(value))
    End Function
    ''' <summary>
    ''' ToStr2, GetNormalString and AsText pass one argument, so they never update progress, but a
    ''' DataSet given to them still goes through RemoveEmptyTables and yields "".
    ''' </summary>
    Public Function ToStr2(ByVal value As Object) As String
        Return ToStr(value)
    End Function
    ''' <summary>Same form as Strings.Format: bare Format calls in files that import App reach this module first.</summary>
    Public Function Format(ByVal value As Object, Optional ByVal style As String = "") As String
        ' Strings is named explicitly because an unqualified Format inside this module would
        ' resolve to this same function and call itself.
        Return Strings.Format(value, style)
    End Function
    Public Function GetNormalString(ByVal value As Object) As String
        Return ToStr(value)
    End Function
    Public Function AsText(ByVal value As Object) As String
        Return ToStr(value)
    End Function

    ''' <summary>Text for a quoted SQL or filter literal: single quotes doubled.</summary>
    Public Function ToText(ByVal value As Object) As String
        ' Each apostrophe is doubled, so O'Neil becomes O''Neil and can sit between single quotes
        ' in a statement or filter; the caller supplies the surrounding quotes.
        Return Replace(ToStr(value), "'", "''")
    End Function
    ''' <summary>
    ''' Every one-argument helper from here through Quote returns ToText's result unchanged, so each
    ''' doubles apostrophes and none adds surrounding quotes, whatever its name says.
    ''' </summary>
    Public Function FormatValue(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToFilterText(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToLiteral(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function Escape(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToKeyText(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function EscapeValue(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function SqlString(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function QuoteValue(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToFieldText(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function QuoteStr(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function IFNulltoEmpty(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToDisplayText(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToSqlText(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToFilterValue(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function ToValueText(ByVal value As Object) As String
        Return ToText(value)
    End Function
    Public Function Quote(ByVal value As Object) As String
        Return ToText(value)
    End Function
    ''' <summary>Text for a LIKE pattern: quotes doubled and the wildcard characters bracketed.</summary>
    Public Function ToLikeStr(ByVal value As Object) As String
        ' The opening bracket is rewritten before * and % are wrapped, so the brackets added for
        ' those wildcards are not rewritten again. For example, 50%*[ gives 50[%][*][[].
        Dim s As String = Replace(ToText(value), "[", "[[]")
        Return Replace(Replace(s, "*", "[*]"), "%", "[%]")
    End Function
    ''' <summary>Text placed inside a quoted XPath literal, which cannot hold an apostrophe.</summary>
    Public Function XPathText(ByVal value As Object) As String
        ' Apostrophes are dropped rather than escaped, so O'Neil becomes ONeil and the caller's
        ' quoted literal stays well formed.
        Return Replace(ToStr(value), "'", "")
    End Function
    Public Function ReplaceSingleQuatWithDoubleQuat(ByVal value As Object) As String
        ' Each apostrophe becomes one double-quote character, so it's becomes it"s; nothing is
        ' doubled.
        Return Replace(ToStr(value), "'", """")
    End Function
    ''' <summary>An address on one line: line breaks become spaces.</summary>
    Public Function CleanAddress(ByVal value As Object) As String
        ' CR and LF are each replaced separately, so a CRLF pair leaves two spaces. For example,
        ' "12 Main" & vbCrLf & "City" gives "12 Main  City", and Trim then removes only leading
        ' and trailing spaces.
        Return Trim(Replace(Replace(ToStr(value), vbCr, " "), vbLf, " "))
    End Function
    Public Function AddressReplacement(ByVal value As Object) As String
        Return CleanAddress(value)
    End Function
    Public Function ParseAmount(ByVal value As Object) As Double
        ' Commas are removed before Val, which reads the leading number and stops at the first
        ' character it cannot use. For example, "1,234.50" gives 1234.5, "12 units" gives 12, and
        ' text with no leading number gives 0.
        Return Val(Replace(ToStr(value), ",", ""))
    End Function
    Public Function GetFileName(Optional ByVal name As Object = "") As String
        Dim s As String = ToStr(name)
        ' Each character the platform rejects in file names becomes an underscore. For example, on
        ' Windows "Q1/Q2: report" becomes "Q1_Q2_ report".
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            s = s.Replace(c, "_"c)
        Next
        Return s
    End Function

    ''' <summary>A command's parameters as the remote server reads them: names, values, OleDbTypes and sizes, serialized.</summary>
    Public Function SerializeParameters(ByVal cmd As Object) As Byte()
        ' The parameters are first laid out as four lists by ParametersToStringArray, and that
        ' ArrayList is what WebControlCS.ConvertinByte.GetArrListByte turns into bytes.
        Return WebControlCS.ConvertinByte.GetArrListByte(ParametersToStringArray(cmd))
    End Function
    ''' <summary>A command's parameters as lists: names, values, OleDbTypes and sizes.</summary>
    Public Function ParametersToStringArray(ByVal cmd As Object) As ArrayList
        Dim names As New ArrayList, values As New ArrayList, types As New ArrayList, sizes As New ArrayList
        ' Parameters is reached late-bound on cmd, and each item is cast to Global.OleDbParameter
        ' by the typed loop variable, so an item of another type raises an InvalidCastException.
        For Each p As Global.OleDbParameter In cmd.Parameters
            names.Add(p.ParameterName) : values.Add(p.Value) : types.Add(p.OleDbType) : sizes.Add(p.Size)
        Next
        ' The four lists are parallel, and index i in each describes the same parameter; the outer
        ' order is always names, values, types, sizes. A command with no parameters gives four
        ' empty lists.
        Return New ArrayList From {names, values, types, sizes}
    End Function
    ''' <summary>Command payload for a command; decoded file bytes for a Base64 path; text for anything else.</summary>
    Private Function Payload(ByVal value As Object) As Object
        ' The result is either a Byte() for a command or a String for anything else, so callers
        ' must check its type before using it.
        If TypeOf value Is Global.OleDbCommand Then Return SerializeParameters(value)
        Return ToStr(value)
    End Function
    ''' <summary>
    ''' Each function from here through Msql returns SerializeParameters(cmd) unchanged, so they all
    ''' produce identical bytes and all need cmd to expose Parameters.
    ''' </summary>
    Public Function GetCommand(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetOptions(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function SerializeCommand(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetParameters(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetParameterBytes(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetData(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetParameterArray(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetState(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function PrepareCommand(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function ToCommand(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetParameterValues(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function Createparamarray(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetSQL(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetStrArray(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function ToParameterArray(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetParameterData(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function vOneTime(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetParameterList(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetCommandName(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function ArToByte(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetCmd(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetCmdParam(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function ConvertOleDbParameterToByte(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetParametersInBytes(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function CommandToBytes(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function ConvertOleDbCParaToString(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetPayload(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function GetCommandParameters(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    Public Function Msql(ByVal cmd As Object) As Byte()
        Return SerializeParameters(cmd)
    End Function
    ''' <summary>
    ''' ToValue, GetValue and SerializeObject forward to Payload, so they return bytes for a command
    ''' and text otherwise.
    ''' </summary>
    Public Function ToValue(ByVal value As Object) As Object
        Return Payload(value)
    End Function
    Public Function GetValue(ByVal value As Object) As Object
        Return Payload(value)
    End Function
    Public Function SerializeObject(ByVal value As Object) As Object
        Return Payload(value)
    End Function
    ''' <summary>Command payload, or the bytes of the file whose path is given Base64-encoded.</summary>
    Public Function ToBytes(ByVal value As Object) As Byte()
        ' The command check comes first, so a command is never mistaken for an encoded path.
        If TypeOf value Is Global.OleDbCommand Then Return SerializeParameters(value)
        ' Any value that is not a command is treated as a Base64-encoded path: it is decoded and
        ' the whole file is read into memory. Text that is not valid Base64 raises a
        ' FormatException, and a missing file raises a FileNotFoundException.
        Return IO.File.ReadAllBytes(Decode(value))
    End Function

    ''' <summary>Paths reach these members Base64-encoded (Base64Encoder.Encode).</summary>
    Public Function Decode(ByVal encoded As Object) As String
        ' The value is Base64-decoded to bytes and read as UTF-8, so the encoded form of "abc",
        ' YWJj, gives "abc".
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(encoded)))
    End Function
    ''' <summary>
    ''' DecodeText, MapPath, GetLocalPath and RemoveXMLListand only decode; none of them resolves,
    ''' checks or changes the path.
    ''' </summary>
    Public Function DecodeText(ByVal encoded As Object) As String
        Return Decode(encoded)
    End Function
    Public Function MapPath(ByVal encoded As Object) As String
        Return Decode(encoded)
    End Function
    Public Function GetLocalPath(ByVal encoded As Object) As String
        Return Decode(encoded)
    End Function
    Public Function RemoveXMLListand(ByVal encoded As Object) As String
        Return Decode(encoded)
    End Function
    Public Function ReadDocument(ByVal encoded As Object) As String
        ' The decoded path is read as one string, so the whole document is held in memory.
        Return IO.File.ReadAllText(Decode(encoded))
    End Function

    ''' <summary>Drops the empty tables of a DataSet that come after the named one (all of them when no table has that name).</summary>
    Public Sub RemoveEmptyTables(ByVal data As Object, ByVal name As Object)
        ' The cast raises an InvalidCastException for anything that is not a DataSet; ToStr calls
        ' this only after checking the type.
        Dim ds As DataSet = CType(data, DataSet)
        ' The scan starts just after the named table, so the named table and every table before it
        ' are kept. For example, with tables A (rows), B (empty), C (empty) and D (rows) and name
        ' "A", first is 1, and B and C are removed.
        Dim first As Integer = If(ds.Tables.Contains(ToStr(name)), ds.Tables.IndexOf(ToStr(name)) + 1, 0)
        ' The loop walks backwards so that removing table i does not shift the indexes of tables
        ' not yet checked.
        For i As Integer = ds.Tables.Count - 1 To first Step -1
            If ds.Tables(i).Rows.Count = 0 Then ds.Tables.RemoveAt(i)
        Next
    End Sub
    ''' <summary>
    ''' ApplyName, InitDataSet, Prepare, DeleteColumn and RemoveClm_FrDtSet all remove empty tables,
    ''' not columns, with the same rule.
    ''' </summary>
    Public Sub ApplyName(ByVal data As Object, ByVal name As Object)
        RemoveEmptyTables(data, name)
    End Sub
    Public Sub InitDataSet(ByVal data As Object, ByVal name As Object)
        RemoveEmptyTables(data, name)
    End Sub
    Public Sub Prepare(ByVal data As Object, ByVal name As Object)
        RemoveEmptyTables(data, name)
    End Sub
    Public Sub DeleteColumn(ByVal data As Object, ByVal name As Object)
        RemoveEmptyTables(data, name)
    End Sub
    Public Sub RemoveClm_FrDtSet(ByVal data As Object, ByVal name As Object)
        RemoveEmptyTables(data, name)
    End Sub

    ''' <summary>Progress state: these set the range and position and mark the work as running or done.</summary>
    Public Sub StartProgress(ByVal value As Object, ByVal maximum As Object)
        ' CInt converts both values and rounds halves to even, so 2.5 gives 2. Nothing gives 0,
        ' and non-numeric text raises an InvalidCastException. Nothing checks that the position
        ' stays within the maximum.
        ProgressValue = CInt(value) : ProgressMaximum = CInt(maximum) : ProgressActive = True
    End Sub
    Public Sub UpdateFindkey(ByVal text As Object, ByVal value As Object, ByVal maximum As Object)
        ' The text is set before the range; StartProgress alone leaves ProgressText as it was.
        ProgressText = ToStr(text)
        StartProgress(value, maximum)
    End Sub
    Public Sub EndProgress()
        ' ProgressMaximum is left at its last value, so a later start call that passes a new
        ' maximum replaces it.
        ProgressActive = False : ProgressValue = 0 : ProgressText = ""
    End Sub
    ''' <summary>
    ''' Each two-argument routine from here through setfindKey only calls StartProgress. Unlike
    ''' UpdateFindkey, none of them changes ProgressText, so it keeps whatever text was set before.
    ''' </summary>
    Public Sub ShowProgress(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub BeginWait(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub SetProgress(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub SetValue(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub Begin(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub BeginWork(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub BeginStatus(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub UpdateProgress(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub BeginTrace(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub WriteLogNew2(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub Store(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub LogCount(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub SetPaneWidth(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub BeginLog(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub BeginBatch(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub ProgressInit(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub ResetCounters(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub SetProgressRange(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub BeginProgress(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub Open_Time(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub SetLastLevel(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub ShowWait(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub setfindKey(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    ''' <summary>
    ''' With no arguments, both values default to 0, so WriteLog() sets position 0 and maximum 0 and
    ''' still marks progress as active.
    ''' </summary>
    Public Sub WriteLog(Optional ByVal value As Object = 0, Optional ByVal maximum As Object = 0)
        StartProgress(value, maximum)
    End Sub
    ''' <summary>
    ''' Every parameterless routine from here through Try_Expand_Click only calls EndProgress, so
    ''' each one clears the active flag, the position and the text.
    ''' </summary>
    Public Sub HideProgress()
        EndProgress()
    End Sub
    Public Sub Finish()
        EndProgress()
    End Sub
    Public Sub CloseProcessWindow()
        EndProgress()
    End Sub
    Public Sub EndWait()
        EndProgress()
    End Sub
    Public Sub StopProgress()
        EndProgress()
    End Sub
    Public Sub EndWork()
        EndProgress()
    End Sub
    Public Sub EndStatus()
        EndProgress()
    End Sub
    Public Sub HideWait()
        EndProgress()
    End Sub
    Public Sub EndTrace()
        EndProgress()
    End Sub
    Public Sub Close_Time()
        EndProgress()
    End Sub
    Public Sub CloseProgress()
        EndProgress()
    End Sub
    Public Sub EndLog()
        EndProgress()
    End Sub
    Public Sub EndBatch()
        EndProgress()
    End Sub
    Public Sub ResetProgress()
        EndProgress()
    End Sub
    Public Sub Complete()
        EndProgress()
    End Sub
    Public Sub resfindKey()
        EndProgress()
    End Sub
    Public Sub FinishLoading()
        EndProgress()
    End Sub
    Public Sub DontRefresNow()
        EndProgress()
    End Sub
    Public Sub Flush()
        EndProgress()
    End Sub
    Public Sub gCalculateRunningTime()
        EndProgress()
    End Sub
    Public Sub InputBox_Hide()
        EndProgress()
    End Sub
    Public Sub SaveEntryNameSpace()
        EndProgress()
    End Sub
    Public Sub Try_Expand_Click()
        EndProgress()
    End Sub

    Public Sub ShowMessage(ByVal message As Object)
        ' The application's product name is used as the caption.
        MessageBox.Show(ToStr(message), Application.ProductName)
    End Sub
    Public Sub ShowHelp(ByVal topic As Object)
        ' No parent control is passed, and the topic text is used as the help file name or
        ' address.
        Help.ShowHelp(Nothing, ToStr(topic))
    End Sub
    Public Sub OpenLink(ByVal url As Object)
        Process.Start(ToStr(url))
    End Sub
    ''' <summary>Closes a form, as VB6's Unload did.</summary>
    Public Sub Unload(ByVal form As Object)
        ' Close is called late-bound, so any object with a Close method works, and other objects
        ' raise a MissingMemberException.
        form.Close()
    End Sub

    Public Function IsConnected() As Boolean
        ' This only reports whether some network interface is up and is not a loopback or tunnel
        ' interface; it does not contact any server.
        Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
    End Function
    ''' <summary>
    ''' Each check from here through NetIsAvailable returns IsConnected's result unchanged, so none
    ''' of them tests a particular server or the internet.
    ''' </summary>
    Public Function IsOnline() As Boolean
        Return IsConnected()
    End Function
    Public Function IsServerConnected() As Boolean
        Return IsConnected()
    End Function
    Public Function IsNetAvailable() As Boolean
        Return IsConnected()
    End Function
    Public Function IsServerActive() As Boolean
        Return IsConnected()
    End Function
    Public Function CheckConnection() As Boolean
        Return IsConnected()
    End Function
    Public Function IsInternetAvailable() As Boolean
        Return IsConnected()
    End Function
    Public Function NetIsAvailable() As Boolean
        Return IsConnected()
    End Function
    Public Function HasAdminRights() As Boolean
        ' The role is tested on the current process token, so under User Account Control a process
        ' that is not elevated reports False even for an administrator account.
        Return New System.Security.Principal.WindowsPrincipal(System.Security.Principal.WindowsIdentity.GetCurrent()).IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>Reads the proxy server, port, user and password from proxy.xml in folder (as Frm_ProxySettings writes it); leaves them as they are when there is no file.</summary>
    Public Sub GetProxySettings(ByVal folder As Object, ByRef host As Object, ByRef port As Object, ByRef user As Object, ByRef password As Object)
        ' Only a file named proxy.xml directly in the given folder is read.
        Dim path As String = IO.Path.Combine(ToStr(folder), "proxy.xml")
        If Not IO.File.Exists(path) Then Return
        Dim xml As New Xml.XmlDocument()
        xml.Load(path)
        ' SelectSingleNode gives Nothing when the element is absent, so a file without that
        ' element or any of the four attributes raises an exception instead of leaving the values
        ' as they are.
        Dim node As Xml.XmlNode = xml.SelectSingleNode("/homeProxy/proxySettings")
        ' Each ByRef argument receives the attribute's text as a String, whatever type it held
        ' before, and the port is not converted to a number.
        host = node.Attributes("proxyserverIP").Value : port = node.Attributes("proxyserverPort").Value
        user = node.Attributes("proxyUserName").Value : password = node.Attributes("proxyPassword").Value
    End Sub
    ''' <summary>
    ''' GetProxyServer, GetProxyDetails, ReadProxySettings and GetProxyDetail read the same file
    ''' with the same rules.
    ''' </summary>
    Public Sub GetProxyServer(ByVal folder As Object, ByRef host As Object, ByRef port As Object, ByRef user As Object, ByRef password As Object)
        GetProxySettings(folder, host, port, user, password)
    End Sub
    Public Sub GetProxyDetails(ByVal folder As Object, ByRef host As Object, ByRef port As Object, ByRef user As Object, ByRef password As Object)
        GetProxySettings(folder, host, port, user, password)
    End Sub
    Public Sub ReadProxySettings(ByVal folder As Object, ByRef host As Object, ByRef port As Object, ByRef user As Object, ByRef password As Object)
        GetProxySettings(folder, host, port, user, password)
    End Sub
    Public Sub GetProxyDetail(ByVal folder As Object, ByRef host As Object, ByRef port As Object, ByRef user As Object, ByRef password As Object)
        GetProxySettings(folder, host, port, user, password)
    End Sub

    Public Sub ZipFolder(ByVal folder As Object, ByVal zipPath As Object)
        ' Using disposes the archive object even when AddDirectory or Save raises an exception.
        Using zip As New Ionic.Zip.ZipFile()
            zip.AddDirectory(ToStr(folder))
            zip.Save(ToStr(zipPath))
        End Using
    End Sub
    ''' <summary>Empties the text of the form's text and combo boxes, nested ones included.</summary>
    Public Sub ClearControls(ByVal parent As Object, ParamArray ByVal unused() As Object)
        For Each c As Control In CType(parent, Control).Controls
            ' TextBoxBase covers TextBox, RichTextBox and MaskedTextBox; other input controls such
            ' as check boxes are left untouched.
            If TypeOf c Is TextBoxBase OrElse TypeOf c Is ComboBox Then c.Text = ""
            ' The recursion reaches controls inside panels and group boxes, and only the child
            ' control is passed on.
            If c.HasChildren Then ClearControls(c)
        Next
    End Sub
    ''' <summary>Copies the selected items of a list view to the clipboard, one line each, columns separated by tabs.</summary>
    Public Sub CopySelection(ByVal list As Object, ByVal unused1 As Object, ByVal unused2 As Object)
        Dim sb As New System.Text.StringBuilder()
        For Each item As ListViewItem In CType(list, ListView).SelectedItems
            ' SubItems starts with the item's own text, so the first column is included. For
            ' example, a row showing Alice, 30 becomes "Alice" & vbTab & "30" followed by a line
            ' break.
            sb.AppendLine(String.Join(vbTab, item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
        Next
        ' When nothing is selected, the clipboard is left as it was instead of being emptied.
        If sb.Length > 0 Then Clipboard.SetText(sb.ToString())
    End Sub
End Module
End Namespace
