' ClsMain handles registration and activation checks, plus a few Windows helpers for OS version
' text, short and long paths, and opening a path with the shell. The constructor caches a
' hardware-derived id in mRegid. CheckSettings and GetActKey each read the settings file under
' FolderPath.WebChecklistFolder and join all of its lines into one string before cutting
' substrings out of it. GetActKey also stores the key data in HardwareProbe.ProductKey and
' ProductEdition, so Get_CDKey and Get_CDKey_Full show file data only after GetActKey has run.
' webtooltip keeps at most one ToolTip alive, disposing the old one before each new balloon and
' again on Dispose.
Imports System.Runtime.InteropServices
Imports System.IO
Imports App

Namespace Microsoft.Web.WebUtil
Public Class ClsMain

    ''' <summary>
    ''' Set once in the constructor and never reassigned; Get_RegId, GetDiskNumber and the private
    ''' GetActKey overload (through GetRegId) all read this cached value.
    ''' </summary>
    Private mRegid As String
    ''' <summary>
    ''' Assigned only in the public GetActKey when the joined file text is long enough; otherwise it
    ''' keeps the value from an earlier call on the same instance.
    ''' </summary>
    Private mKeyData As String
    ''' <summary>
    ''' Filled by CheckSettings from the settings file and kept between calls, so a key read earlier
    ''' still counts if the file later disappears or becomes too short.
    ''' </summary>
    Private mActKey As String
    ''' <summary>
    ''' Used only for FileExists checks before a StreamReader opens the settings file.
    ''' </summary>
    Private myfileSetting As Scripting.FileSystemObject = New Scripting.FileSystemObject
    ''' <summary>
    ''' Each activation flag starts as a comparison of an IndexLookup.ps value with zero; only
    ''' mblnActivate2011 is changed later, by CheckSettings on a matching key.
    ''' </summary>
    Private mblnActivate2010 As Boolean = IndexLookup.ps(1588) <> 0
    Private mblnActivate2011 As Boolean = IndexLookup.ps(1592) <> 0
    Private mblnActivate2012 As Boolean = IndexLookup.ps(1596) <> 0
    Private mblnActivate2013 As Boolean = IndexLookup.ps(1600) <> 0
    Private Const MAX_COMPUTERNAME_LENGTH As Integer = 5
    Private Const SW_SHOWNORMAL As Integer = 1

    ''' <summary>
    ''' The enum value is used both as the StringBuilder capacity and as the buffer length given to
    ''' the path APIs, so the default allows 256 characters.
    ''' </summary>
    Public Enum DirectoryPathLength As Integer
        WindowsXP = 256
    End Enum

#Region "Hard Disk Id"

    Public Declare Function GetHardDiskId Lib "hdisk.dll" () As Long

#End Region

#Region "GetShortPathName"
    'Create the Windows API GetShortPathName function
    Private Declare Auto Function GetShortPathNameApi Lib "kernel32.dll" Alias "GetShortPathName" _
        (ByVal lpszLongPath As String, ByVal lpszShortPath As System.Text.StringBuilder, ByVal cchBuffer As Int32) As Int32

    ''' <summary>
    ''' Declared Auto like GetShortPathNameApi, so string marshalling follows the platform's
    ''' character set; the result is written into the caller's StringBuilder.
    ''' </summary>
    Private Declare Auto Function GetLongPathNameApi Lib "kernel32.dll" Alias "GetLongPathName" _
       (ByVal lpszShortPath As String, ByVal lpszLongPath As System.Text.StringBuilder, ByVal cchBuffer As Int32) As Int32

#End Region

#Region "Shell"
    ''' <summary>
    ''' These bind the ANSI entry points, so strings are passed as ANSI text; a ShellExecute result
    ''' of 32 or less signals failure.
    ''' </summary>
    Private Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As String) As Integer
    Private Declare Function ExecuteCommand Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

#End Region

    ''' <summary>
    ''' The hardware id is probed once per instance, and every later registration check reuses it.
    ''' </summary>
    Public Sub New()
        mRegid = HardwareProbe.blq()
    End Sub

#Region "OS Version"

    ''' <summary>
    ''' Chooses a text from MethodNameTable.rr by Platform first and then by version numbers; any
    ''' combination not matched, including the empty case for the fourth major version, returns
    ''' Nothing because the function variable is never assigned.
    ''' </summary>
    Public Function OS_Version() As String
        Dim os As OperatingSystem = Environment.OSVersion
        Select Case os.Platform
            Case IndexLookup.ps(0)
                ' The first platform branch decides on Minor, and one of its cases also compares
                ' Revision as a string to pick between two results.
                Select Case os.Version.Minor
                    Case 0
                        OS_Version = MethodNameTable.rr(198)
                    Case IndexLookup.ps(8)
                        If os.Version.Revision.ToString() = MethodNameTable.rr(219) Then
                            OS_Version = MethodNameTable.rr(230)
                        Else
                            OS_Version = MethodNameTable.rr(281)
                        End If
                    Case IndexLookup.ps(12)
                        OS_Version = MethodNameTable.rr(302)
                End Select
            Case IndexLookup.ps(4)
                ' Here the decision uses Major, with the cases as consecutive offsets (+0 to +3)
                ' from the one base value IndexLookup.ps(20).
                Select Case os.Version.Major
                    Case IndexLookup.ps(20)
                        OS_Version = MethodNameTable.rr(323)
                    Case IndexLookup.ps(20) + 1
                        OS_Version = MethodNameTable.rr(354)
                    Case IndexLookup.ps(20) + 2
                        ' Inside the third major version, Minor picks one of three fixed results,
                        ' and every other minor version falls to the last text.
                        If os.Version.Minor = 0 Then
                            OS_Version = MethodNameTable.rr(383)
                        ElseIf os.Version.Minor = IndexLookup.ps(24) Then
                            OS_Version = MethodNameTable.rr(408)
                        ElseIf os.Version.Minor = IndexLookup.ps(28) Then
                            OS_Version = MethodNameTable.rr(429)
                        Else
                            OS_Version = MethodNameTable.rr(468)
                        End If
                    Case IndexLookup.ps(20) + 3

                End Select
        End Select
        os = Nothing
    End Function
#End Region
    ''' <summary>
    ''' chuyen tu char thanh gia tri Ascii
    ''' </summary>
    ''' <param name="strChr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getNumber(ByVal strChr As String) As Long
        ' Matches the input against 26 fixed strings, each mapped to its own IndexLookup.ps value;
        ' Select Case compares strings under the project's Option Compare setting, so letter case
        ' may matter.
        Dim chr As String = strChr

        Select Case chr
            Case MethodNameTable.rr(515)
                Return IndexLookup.ps(276)
            Case MethodNameTable.rr(518)
                Return IndexLookup.ps(280)
            Case MethodNameTable.rr(521)
                Return IndexLookup.ps(284)
            Case MethodNameTable.rr(524)
                Return IndexLookup.ps(288)
            Case MethodNameTable.rr(527)
                Return IndexLookup.ps(292)
            Case MethodNameTable.rr(530)
                Return IndexLookup.ps(296)
            Case MethodNameTable.rr(533)
                Return IndexLookup.ps(300)
            Case MethodNameTable.rr(536)
                Return IndexLookup.ps(304)
            Case MethodNameTable.rr(539)
                Return IndexLookup.ps(308)
            Case MethodNameTable.rr(542)
                Return IndexLookup.ps(312)
            Case MethodNameTable.rr(545)
                Return IndexLookup.ps(316)
            Case MethodNameTable.rr(548)
                Return IndexLookup.ps(320)
            Case MethodNameTable.rr(551)
                Return IndexLookup.ps(324)
            Case MethodNameTable.rr(554)
                Return IndexLookup.ps(328)
            Case MethodNameTable.rr(557)
                Return IndexLookup.ps(332)
            Case MethodNameTable.rr(560)
                Return IndexLookup.ps(336)
            Case MethodNameTable.rr(563)
                Return IndexLookup.ps(340)
            Case MethodNameTable.rr(566)
                Return IndexLookup.ps(344)
            Case MethodNameTable.rr(569)
                Return IndexLookup.ps(348)
            Case MethodNameTable.rr(572)
                Return IndexLookup.ps(352)
            Case MethodNameTable.rr(575)
                Return IndexLookup.ps(356)
            Case MethodNameTable.rr(578)
                Return IndexLookup.ps(360)
            Case MethodNameTable.rr(581)
                Return IndexLookup.ps(364)
            Case MethodNameTable.rr(584)
                Return IndexLookup.ps(368)
            Case MethodNameTable.rr(587)
                Return IndexLookup.ps(372)
            Case MethodNameTable.rr(590)
                Return IndexLookup.ps(376)
            Case Else
                ' For input that is not one of the listed strings, a numeric string gives the
                ' character code of its first character, so "7" gives 55 and "12" gives 49; an
                ' empty or non-numeric string gives IndexLookup.ps(380).
                If IsNumeric(strChr) Then
                    Return CLng(Asc(strChr))
                Else
                    Return IndexLookup.ps(380)
                End If
        End Select
    End Function

#Region "GetShortPathName"
    ''' <summary>
    ''' The API's return value is ignored and only the buffer is returned, so when the call fails or
    ''' the short form needs more than the given length, an empty string comes back.
    ''' </summary>
    Public Shared Function GetShortPathName(ByVal strPath As String, _
            Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        Dim objShortPath As System.Text.StringBuilder = New System.Text.StringBuilder(enumDirectoryPathLength)
        Dim lngRet As Int32 = GetShortPathNameApi(strPath, objShortPath, enumDirectoryPathLength)
        Return objShortPath.ToString
    End Function

    ''' <summary>
    ''' Works like GetShortPathName in the opposite direction: the result comes only from the
    ''' buffer, so a failed or too-long expansion yields an empty string.
    ''' </summary>
    Public Shared Function GetLongPathName(ByVal strPath As String, _
       Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String

        Dim objFullPath As System.Text.StringBuilder = New System.Text.StringBuilder(enumDirectoryPathLength)
        Dim lngRet As Int32 = GetLongPathNameApi(strPath, objFullPath, enumDirectoryPathLength)
        Return objFullPath.ToString

    End Function

#End Region

    ''' <summary>
    ''' Rewrites part of the path, shortens it through GetShortPathName, and then asks the shell to
    ''' open it; the returned errorCode is not checked, so a failed open gives no sign to the
    ''' caller.
    ''' </summary>
    Private Sub OpenExplorer(ByVal localPath As String, ByRef oFrm As System.Windows.Forms.Form)
        'Replace the working directory's environment variable part 
        '(if present) with the variable itself
        localPath = localPath.Replace(MethodNameTable.rr(593), MethodNameTable.rr(598))

        'Get the windows short path name
        'from the local working directory
        '(If necessary)
        localPath = ClsMain.GetShortPathName(localPath)

        'Declare the variables for 
        'executing the 
        'user interface elements
        'Note: ErrorCode <= 32 is in error
        Dim hWnd As Integer = IndexLookup.ps(388)
        ' vbNullString is passed as a null pointer rather than an empty string, so ShellExecute
        ' uses the default verb with no parameters and no working directory.
        Dim operation As String = vbNullString
        Dim parameters As String = vbNullString
        Dim outFile As String = vbNullString

        Dim errorCode As Integer = ExecuteCommand(hWnd, _
                        operation, _
                        localPath, _
                        parameters, _
                        outFile, _
                        IndexLookup.ps(392) _
                        )
    End Sub
    'kt xem key cũ có đúng không-------------------------------------------------,
    Public Function CheckSettings(ByVal GActKey As String) As Boolean
        ' Lines are joined without separators, so the lines "AB" and "CD" become "ABCD" and line
        ' breaks never count toward the length test. The result follows mActKey: Nothing,
        ' mismatched, or equal to GActKey, and only the equal case also sets mblnActivate2011.
        Dim txtStream As StreamReader
        Dim strAllFileLine As String = ""
        If myfileSetting.FileExists(FolderPath.WebChecklistFolder & MethodNameTable.rr(601)) Then

            txtStream = New StreamReader(FolderPath.WebChecklistFolder & MethodNameTable.rr(601))
            ' Reading continues until Peek returns the IndexLookup.ps(396) value, and each line
            ' read is appended to the end of the string.
            Do Until txtStream.Peek = IndexLookup.ps(396)
                strAllFileLine = strAllFileLine & txtStream.ReadLine
            Loop
            ' The activation key is cut from a fixed offset only when the joined text reaches the
            ' minimum length; shorter text leaves mActKey unchanged.
            If strAllFileLine.Length >= IndexLookup.ps(400) Then mActKey = strAllFileLine.Substring(IndexLookup.ps(404), IndexLookup.ps(408))
            txtStream.Close()
            txtStream.Dispose()
        End If
        ' In VB, comparing a String to Nothing with = also succeeds for an empty string, so an
        ' empty key takes this first branch too.
        If mActKey = Nothing Then
            Return IndexLookup.ps(416) <> 0
        ElseIf mActKey <> GActKey Then
            Return IndexLookup.ps(424) <> 0
        Else
            ' This is the only place an activation flag changes after construction, and it happens
            ' only when the stored and supplied keys are equal.
            mblnActivate2011 = IndexLookup.ps(428) <> 0
            Return IndexLookup.ps(432) <> 0
        End If
    End Function
    Public Function ChkIfDemo() As Boolean
        Return RuntimeSettings.DebugEnabled
    End Function
    ''' <summary>
    ''' The dialog result is read but not used; the form is disposed explicitly because a form shown
    ''' with ShowDialog is not disposed when it closes.
    ''' </summary>
    Public Sub ShowRegister()
        Dim frm As New frm_Registration
        Dim kq As DialogResult
        kq = frm.ShowDialog()
        frm.Dispose()
    End Sub
    Private Sub SaveAppValue(ByVal Ghid As String)
        Try
            Dim tFile As StreamWriter
            ' The StreamWriter's second argument is the append flag, taken here from an
            ' IndexLookup.ps comparison; any exception while writing is swallowed, so a failed
            ' save leaves no trace.
            tFile = New StreamWriter(Application.StartupPath & MethodNameTable.rr(640), IndexLookup.ps(436) <> 0)
            tFile.Write(Ghid)
            tFile.Flush()
            tFile.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' VB's = "" test is also true when Get_RegId is Nothing, so both a missing and an empty id
    ''' fall back to the fixed string.
    ''' </summary>
    Public Function GetDiskNumber() As String

        Dim s As String = ""
        s = Get_RegId
        If s = "" Then
            s = MethodNameTable.rr(689)
        End If
        Return s

    End Function
    Public Function GetIsRegister() As Boolean
        Return RuntimeSettings.ProbeEnabled
    End Function
    ''' <summary>
    ''' The four activation properties return the flags as they were set at construction, except
    ''' that IsActivate2011 reflects a later successful CheckSettings.
    ''' </summary>
    Public ReadOnly Property IsActivate2010() As Boolean
        Get
            Return mblnActivate2010
        End Get
    End Property
    Public ReadOnly Property IsActivate2011() As Boolean
        Get
            Return mblnActivate2011
        End Get
    End Property
    Public ReadOnly Property IsActivate2012() As Boolean
        Get
            Return mblnActivate2012
        End Get
    End Property
    Public ReadOnly Property IsActivate2013() As Boolean
        Get
            Return mblnActivate2013
        End Get
    End Property
    ''' <summary>
    ''' Returns whatever HardwareProbe.ProductKey holds; the public GetActKey assigns it, so calling
    ''' this first gives the value from before any key file was read.
    ''' </summary>
    Public ReadOnly Property Get_CDKey() As String
        Get
            Return HardwareProbe.ProductKey
        End Get
    End Property
    Public ReadOnly Property Get_CDKey_Full() As String
        Get
            Return HardwareProbe.ProductEdition
        End Get
    End Property
    Public ReadOnly Property Get_RegId() As String
        Get
            Return mRegid
        End Get
    End Property
    ''' <summary>
    ''' Reads the same settings file as CheckSettings, cuts out the key data, and publishes it to
    ''' HardwareProbe. The first character's code is tested against ranges, and the first matching
    ''' branch takes three segments at its own offsets, passes each through HardwareProbe.uf, and
    ''' hands them to the private overload. A missing file or no matching range returns an empty
    ''' string.
    ''' </summary>
    Public Function GetActKey() As String
        Dim resSerialYr As String
        Dim resSerialMonth As String
        Dim resSerialDay As String
        Dim txtStream As StreamReader
        Dim strAllFileLine As String = ""
        Dim Kq As String = ""

        If myfileSetting.FileExists(FolderPath.WebChecklistFolder & MethodNameTable.rr(601)) Then
            txtStream = New StreamReader(FolderPath.WebChecklistFolder & MethodNameTable.rr(601))
            Do Until txtStream.Peek = IndexLookup.ps(444)
                strAllFileLine = strAllFileLine & txtStream.ReadLine
            Loop
            txtStream.Close()
            txtStream.Dispose()

            If strAllFileLine.Length >= IndexLookup.ps(448) Then mKeyData = strAllFileLine.Substring(IndexLookup.ps(452), IndexLookup.ps(456))
            If mKeyData.Length >= IndexLookup.ps(460) Then
                HardwareProbe.ProductKey = mKeyData.Substring(IndexLookup.ps(464), IndexLookup.ps(468))
                HardwareProbe.ProductEdition = mKeyData
                ' Asc reads only the first character of the Left result, so each test looks at the
                ' first character of mKeyData; each side compares "code below a bound" or "code
                ' above a bound" with a Boolean taken from IndexLookup.ps.
                If (Not (Asc(Left(mKeyData, IndexLookup.ps(472))) >= IndexLookup.blp(476))) = (IndexLookup.ps(484) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(488))) <= IndexLookup.blp(492))) = (IndexLookup.ps(500) <> 0) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(504), IndexLookup.ps(508)), IndexLookup.ps(512), IndexLookup.ps(516))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(520), IndexLookup.ps(524)), IndexLookup.ps(528), IndexLookup.ps(532))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(536), IndexLookup.ps(540)), IndexLookup.ps(544), IndexLookup.ps(548))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(552))) >= IndexLookup.blp(556))) = (IndexLookup.ps(564) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(568))) <= IndexLookup.blp(572))) = (IndexLookup.ps(580) <> 0) Or (Not (Asc(Left(mKeyData, IndexLookup.ps(584))) >= IndexLookup.blp(588))) = (IndexLookup.ps(596) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(600))) <= IndexLookup.blp(604))) = (IndexLookup.ps(612) <> 0) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(616), IndexLookup.ps(620)), IndexLookup.ps(624), IndexLookup.ps(628))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(632), IndexLookup.ps(636)), IndexLookup.ps(640), IndexLookup.ps(644))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(648), IndexLookup.ps(652)), IndexLookup.ps(656), IndexLookup.ps(660))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(664))) >= IndexLookup.blp(668))) = (IndexLookup.ps(676) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(680))) <= IndexLookup.blp(684))) = (IndexLookup.ps(692) <> 0) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(696), IndexLookup.ps(700)), IndexLookup.ps(704), IndexLookup.ps(708))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(712), IndexLookup.ps(716)), IndexLookup.ps(720), IndexLookup.ps(724))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(728), IndexLookup.ps(732)), IndexLookup.ps(736), IndexLookup.ps(740))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(744))) >= IndexLookup.blp(748))) = (IndexLookup.ps(756) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(760))) <= IndexLookup.blp(764))) = (IndexLookup.ps(772) <> 0) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(776), IndexLookup.ps(780)), IndexLookup.ps(784), IndexLookup.ps(788))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(792), IndexLookup.ps(796)), IndexLookup.ps(800), IndexLookup.ps(804))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(808), IndexLookup.ps(812)), IndexLookup.ps(816), IndexLookup.ps(820))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(824))) >= IndexLookup.blp(828))) = (IndexLookup.ps(836) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(840))) <= IndexLookup.blp(844))) = (IndexLookup.ps(852) <> 0) Or (Not (Asc(Left(mKeyData, IndexLookup.ps(856))) >= IndexLookup.blp(860))) = (IndexLookup.ps(868) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(872))) <= IndexLookup.blp(876))) = (IndexLookup.ps(884) <> 0) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(888), IndexLookup.ps(892)), IndexLookup.ps(896), IndexLookup.ps(900))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(904), IndexLookup.ps(908)), IndexLookup.ps(912), IndexLookup.ps(916))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(920), IndexLookup.ps(924)), IndexLookup.ps(928), IndexLookup.ps(932))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(936))) >= IndexLookup.blp(940))) = (IndexLookup.ps(948) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(952))) <= IndexLookup.blp(956))) = (IndexLookup.ps(964) <> 0) Or (Not (Asc(Left(mKeyData, IndexLookup.ps(968))) >= IndexLookup.blp(972))) = (IndexLookup.ps(980) <> 0) And (Not (Asc(Left(mKeyData, IndexLookup.ps(984))) <= IndexLookup.blp(988))) = (IndexLookup.ps(996) <> 0) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1000), IndexLookup.ps(1004)), IndexLookup.ps(1008), IndexLookup.ps(1012))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1016), IndexLookup.ps(1020)), IndexLookup.ps(1024), IndexLookup.ps(1028))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1032), IndexLookup.ps(1036)), IndexLookup.ps(1040), IndexLookup.ps(1044))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(1048))) >= IndexLookup.blp(1052))) = (IndexLookup.ps(1060) <> 0) And Asc(Left(mKeyData, IndexLookup.ps(1064))) < IndexLookup.blp(1068) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1076), IndexLookup.ps(1080)), IndexLookup.ps(1084), IndexLookup.ps(1088))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1092), IndexLookup.ps(1096)), IndexLookup.ps(1100), IndexLookup.ps(1104))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1108), IndexLookup.ps(1112)), IndexLookup.ps(1116), IndexLookup.ps(1120))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(1124))) >= IndexLookup.blp(1128))) = (IndexLookup.ps(1136) <> 0) And Asc(Left(mKeyData, IndexLookup.ps(1140))) < IndexLookup.blp(1144) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1152), IndexLookup.ps(1156)), IndexLookup.ps(1160), IndexLookup.ps(1164))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1168), IndexLookup.ps(1172)), IndexLookup.ps(1176), IndexLookup.ps(1180))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1184), IndexLookup.ps(1188)), IndexLookup.ps(1192), IndexLookup.ps(1196))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(1200))) >= IndexLookup.blp(1204))) = (IndexLookup.ps(1212) <> 0) And Asc(Left(mKeyData, IndexLookup.ps(1216))) < IndexLookup.blp(1220) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1228), IndexLookup.ps(1232)), IndexLookup.ps(1236), IndexLookup.ps(1240))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1244), IndexLookup.ps(1248)), IndexLookup.ps(1252), IndexLookup.ps(1256))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1260), IndexLookup.ps(1264)), IndexLookup.ps(1268), IndexLookup.ps(1272))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(1276))) >= IndexLookup.blp(1280))) = (IndexLookup.ps(1288) <> 0) And Asc(Left(mKeyData, IndexLookup.ps(1292))) < IndexLookup.blp(1296) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1304), IndexLookup.ps(1308)), IndexLookup.ps(1312), IndexLookup.ps(1316))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1320), IndexLookup.ps(1324)), IndexLookup.ps(1328), IndexLookup.ps(1332))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1336), IndexLookup.ps(1340)), IndexLookup.ps(1344), IndexLookup.ps(1348))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(1352))) >= IndexLookup.blp(1356))) = (IndexLookup.ps(1364) <> 0) And Asc(Left(mKeyData, IndexLookup.ps(1368))) < IndexLookup.blp(1372) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1380), IndexLookup.ps(1384)), IndexLookup.ps(1388), IndexLookup.ps(1392))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1396), IndexLookup.ps(1400)), IndexLookup.ps(1404), IndexLookup.ps(1408))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1412), IndexLookup.ps(1416)), IndexLookup.ps(1420), IndexLookup.ps(1424))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                ElseIf (Not (Asc(Left(mKeyData, IndexLookup.ps(1428))) >= IndexLookup.blp(1432))) = (IndexLookup.ps(1440) <> 0) And Asc(Left(mKeyData, IndexLookup.ps(1444))) < IndexLookup.blp(1448) Then
                    resSerialYr = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1456), IndexLookup.ps(1460)), IndexLookup.ps(1464), IndexLookup.ps(1468))
                    resSerialMonth = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1472), IndexLookup.ps(1476)), IndexLookup.ps(1480), IndexLookup.ps(1484))
                    resSerialDay = HardwareProbe.uf(mKeyData.Substring(IndexLookup.ps(1488), IndexLookup.ps(1492)), IndexLookup.ps(1496), IndexLookup.ps(1500))
                    Kq = GetActKey(resSerialYr, resSerialMonth, resSerialDay)
                End If
            End If
        End If

        ' Kq keeps its initial empty string unless one of the range branches assigned it.
        Return Kq
    End Function

    ''' <summary>
    ''' Pads or truncates the reg id through GetRegId, cuts three segments from it, and runs each
    ''' through HardwareProbe.uf. It then combines each one with the matching segment from the key
    ''' file using HardwareProbe.ud. The three results are joined with the MethodNameTable.rr(694)
    ''' separator, so parts "A", "B" and "C" become A, separator, B, separator, C.
    ''' </summary>
    Private Function GetActKey(ByVal resSerialYr As String, ByVal resSerialMonth As String, ByVal resSerialDay As String) As String
        Dim endRegid As String = GetRegId(mRegid)
        Dim Kq As String
        ' The substring offsets assume the padded id is long enough, which is why GetRegId must
        ' run first.
        Dim originalResSerialYr As String = endRegid.Substring(IndexLookup.ps(1504), IndexLookup.ps(1508))
        Dim originalResSerialMonth As String = endRegid.Substring(IndexLookup.ps(1512), IndexLookup.ps(1516))
        Dim originalResSerialDay As String = endRegid.Substring(IndexLookup.ps(1520), IndexLookup.ps(1524))
        originalResSerialYr = HardwareProbe.uf(originalResSerialYr, IndexLookup.ps(1528), IndexLookup.ps(1532))
        originalResSerialMonth = HardwareProbe.uf(originalResSerialMonth, IndexLookup.ps(1536), IndexLookup.ps(1540))
        originalResSerialDay = HardwareProbe.uf(originalResSerialDay, IndexLookup.ps(1544), IndexLookup.ps(1548))
        Dim yearPart As String = HardwareProbe.ud(originalResSerialYr, resSerialYr)
        Dim monthPart As String = HardwareProbe.ud(originalResSerialMonth, resSerialMonth)
        Dim dayPart As String = HardwareProbe.ud(originalResSerialDay, resSerialDay)
        Kq = yearPart & MethodNameTable.rr(694) & monthPart & MethodNameTable.rr(694) & dayPart
        Return Kq
    End Function

    ''' <summary>
    ''' An id shorter than the IndexLookup.ps(1576) threshold gets the leading characters of the
    ''' filler string appended: an id of length k receives the first (ps(1580) − k) filler
    ''' characters. A longer id is cut to its first ps(1584) characters. VB Left never throws when
    ''' asked for more characters than the string holds.
    ''' </summary>
    Private Function GetRegId(ByVal pRegid As String) As String
        Dim endSerial As String = MethodNameTable.rr(697)
        If Len(pRegid) < IndexLookup.ps(1576) Then
            endSerial = pRegid & Left(endSerial, IndexLookup.ps(1580) - Len(pRegid))
        Else
            endSerial = Left(pRegid, IndexLookup.ps(1584))
        End If
        Return endSerial
    End Function

End Class

#Region "Webtooltip"
''' <summary>
''' Holds a single ToolTip, disposing the previous one before each new balloon, and releases the
''' current one through IDisposable.
''' </summary>
Public Class webtooltip
    Implements IDisposable
    Private disposed As Boolean = IndexLookup.ps(1636) <> 0
    Private mToolTip As ToolTip
    Public Sub ShowToolTip(ByRef control As Control, _
                ByVal _TipTitle As String, ByVal _Message As String, Optional ByVal _Duration As Integer = 2000, Optional ByVal _TipIcon As ToolTipIcon = ToolTipIcon.Info)

        ' Without disposing the old instance, each call would leave another ToolTip component
        ' registered on its control.
        If mToolTip IsNot Nothing Then mToolTip.Dispose()
        Dim toolTip As New ToolTip()
        mToolTip = toolTip

        toolTip.UseAnimation = IndexLookup.ps(1604) <> 0
        toolTip.ToolTipTitle = _TipTitle
        toolTip.ToolTipIcon = _TipIcon
        ' Setting AutomaticDelay also resets AutoPopDelay, InitialDelay and ReshowDelay from it;
        ' with 2000 ms these become 20000, 2000 and 400. The next line then overrides ReshowDelay,
        ' so these two steps must stay in this order.
        toolTip.AutomaticDelay = _Duration
        toolTip.ReshowDelay = IndexLookup.ps(1608)
        toolTip.IsBalloon = IndexLookup.ps(1612) <> 0
        toolTip.ShowAlways = IndexLookup.ps(1616) <> 0

        ' Shows the message at an offset from the control's client area, taken from
        ' IndexLookup.ps, and keeps it up for _Duration milliseconds whatever AutoPopDelay is.
        toolTip.Show(_Message, control, IndexLookup.ps(1620), IndexLookup.ps(1624), _Duration)
    End Sub

    ''' <summary>
    ''' When disposing is true, the current ToolTip is released and its field cleared; the disposed
    ''' flag is then set from an IndexLookup.ps comparison on every call, not only the first.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not disposed Then
            If disposing AndAlso mToolTip IsNot Nothing Then
                mToolTip.Dispose()
                mToolTip = Nothing
            End If
        End If
        disposed = IndexLookup.ps(1628) <> 0
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' The disposing argument comes from an IndexLookup.ps comparison, and SuppressFinalize
        ' tells the runtime not to finalize this object.
        Dispose(IndexLookup.ps(1632) <> 0)
        GC.SuppressFinalize(Me)
    End Sub
End Class
#End Region
End Namespace
