''' <summary>
''' Holds the program's license, activation and server settings in Shared fields behind Shared
''' properties, together with two small helpers and a file logger. Every value lives in a Shared
''' field, so all code in the same application domain reads and writes one copy, and an instance of
''' the class holds no state of its own. Nothing checks or links the values: each setter stores what
''' it is given, and each getter returns it. Strings start empty (apart from Ky), the Short limits
''' start at -1, and the flags start False until some caller assigns them.
''' </summary>
<Serializable()> _
Public Class XBRL
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Has no initializer, so Type reads as None (value 0) until it is assigned.
    ''' </summary>
    Private Shared _XBRLType As XBRLType
    ''' <summary>
    ''' Defaults to PType.XBRL, value 0, which is also eXBRL.
    ''' </summary>
    Private Shared _ProductType As PType
    ''' <summary>
    ''' Unlike the other string fields, Ky has no initializer and stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Public Shared Property Ky As String
    Public Shared Property IsBranch As Boolean
    ''' <summary>
    ''' Created once with the class, so every caller writes through the same Logger.
    ''' </summary>
    Public Shared objLog As New Logger
    Private Shared _IsCombo As Boolean = False
    Private Shared _Version As String = ""
    Private Shared _CDKey As String = ""
    Private Shared _CDKeyFull As String = ""
    Private Shared _RegistrationID As String = ""
    Private Shared _ActivationKey As String = ""
    Private Shared _IsDemo As Boolean = False
    Private Shared _ServerName As String = ""
    ''' <summary>
    ''' Has no initializer, so ClientList returns Nothing until it is assigned, and callers must
    ''' check for that before they use it.
    ''' </summary>
    Private Shared _ClientList As Hashtable
    ''' <summary>
    ''' These five limits start at -1, and their setters take any Short from -32768 to 32767 without
    ''' a range check.
    ''' </summary>
    Private Shared _MaxCompaniesAllowed As Short = -1
    Private Shared _MaxUserAllowed As Short = -1
    Private Shared _MaxYearAllowed As Short = -1
    Private Shared _MaxYearAllowed_New As Short = -1
    Private Shared _YearEnding As Short = -1

    Public Shared Property ProductType() As PType
        Get
            Return _ProductType
        End Get
        Set(ByVal value As PType)
            _ProductType = value
        End Set
    End Property

    Private Shared _is2011Actvated As Boolean = False
    Public Shared Property Is2011Activated() As Boolean
        Get
            Return _is2011Actvated
        End Get
        Set(ByVal value As Boolean)
            _is2011Actvated = value
        End Set
    End Property

    Private Shared _IsActivatedForAllYears As Boolean = False
    Public Shared Property IsActivatedForAllYears() As Boolean
        Get
            Return _IsActivatedForAllYears
        End Get
        Set(ByVal value As Boolean)
            _IsActivatedForAllYears = value
        End Set
    End Property

    Private Shared _is2012Actvated As Boolean = False
    Public Shared Property Is2012Activated() As Boolean
        Get
            Return _is2012Actvated
        End Get
        Set(ByVal value As Boolean)
            _is2012Actvated = value
        End Set
    End Property


    ''' <summary>
    ''' Members are numbered by position from None = 0 to NSE = 9, and the last three only alias
    ''' others: Normal = SingleUser = 1, and Multi = TEXTFILE = MultiUser = 2. A comparison with
    ''' Multi therefore also matches MultiUser and TEXTFILE, and ToString on 2 may give any of those
    ''' names.
    ''' </summary>
    Public Enum XBRLType
        None
        SingleUser
        MultiUser
        MultiuserNew
        XBRLEmpty
        PrivateXbrl
        PrivateXbrlFromWeb
        Professional
        Web
        NSE
        Normal = SingleUser
        Multi = MultiUser
        TEXTFILE = MultiUser
    End Enum

    ''' <summary>The client's install kind, held in Type: LocalServer is Normal, RemoteServer is Multi.</summary>
    Public Enum ServerType
        ''' <summary>
        ''' Built from XBRLType values, so ServerType.RemoteServer converted to XBRLType equals
        ''' MultiUser (2) and LocalServer equals SingleUser (1).
        ''' </summary>
        LocalServer = XBRLType.Normal
        RemoteServer = XBRLType.Multi
    End Enum

    ''' <summary>
    ''' Values run by position from XBRL = 0 to Enterprise_2019 = 20, and eXBRL, eBS and eBSXBRL
    ''' reuse 0, 1 and 2. If a member is inserted, every later value shifts, so any number stored
    ''' earlier would then name a different product.
    ''' </summary>
    Enum PType
        XBRL
        RS
        XBRLRS
        XBRLMCA
        Base
        Standard
        Advance
        Professional
        Enterprise
        Review
        PremiumPre
        Lorraria
        Standard_2015
        Advance_2015
        Professional_2015
        Enterprise_2015
        PremiumPre_2015
        Lorraria_2015
        Standard_2019
        Advance_2019
        Enterprise_2019
        eXBRL = XBRL
        eBS = RS
        eBSXBRL = XBRLRS
    End Enum

    Public Shared Property Type() As XBRLType
        Get
            Return _XBRLType
        End Get
        Set(ByVal value As XBRLType)
            _XBRLType = value
        End Set
    End Property

    Public Shared Property IsCombo() As Boolean
        Get
            Return _IsCombo
        End Get
        Set(ByVal value As Boolean)
            _IsCombo = value
        End Set
    End Property


    Public Shared Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property


    Public Shared Property CDKey() As String
        Get
            Return _CDKey
        End Get
        Set(ByVal value As String)
            _CDKey = value
        End Set
    End Property

    Public Shared Property CDKeyFull() As String
        Get
            Return _CDKeyFull
        End Get
        Set(ByVal value As String)
            _CDKeyFull = value
        End Set
    End Property

    Public Shared Property RegistrationID() As String
        Get
            Return _RegistrationID
        End Get
        Set(ByVal value As String)
            _RegistrationID = value
        End Set
    End Property

    Public Shared Property ActivationKey() As String
        Get
            Return _ActivationKey
        End Get
        Set(ByVal value As String)
            _ActivationKey = value
        End Set
    End Property

    Public Shared Property IsDemo() As Boolean
        Get
            Return _IsDemo
        End Get
        Set(ByVal value As Boolean)
            _IsDemo = value
        End Set
    End Property

    Public Shared Property ServerName() As String
        Get
            Return _ServerName
        End Get
        Set(ByVal value As String)
            _ServerName = value
        End Set
    End Property


    ''' <summary>
    ''' The setter keeps the caller's reference, not a copy, so later changes to that Hashtable show
    ''' through ClientList.
    ''' </summary>
    Public Shared Property ClientList() As Hashtable
        Get
            Return _ClientList
        End Get
        Set(ByVal value As Hashtable)
            _ClientList = value
        End Set
    End Property

    Public Shared Property MaxCompaniesAllowed() As Short
        Get
            Return _MaxCompaniesAllowed
        End Get
        Set(ByVal value As Short)
            _MaxCompaniesAllowed = value
        End Set
    End Property

    Public Shared Property YearEnding() As Short
        Get
            Return _YearEnding
        End Get
        Set(ByVal value As Short)
            _YearEnding = value
        End Set
    End Property

    Public Shared Property MaxYearAllowed() As Short
        Get
            Return _MaxYearAllowed
        End Get
        Set(ByVal value As Short)
            _MaxYearAllowed = value
        End Set
    End Property

    Public Shared Property MaxYearAllowed_New() As Short
        Get
            Return _MaxYearAllowed_New
        End Get
        Set(ByVal value As Short)
            _MaxYearAllowed_New = value
        End Set
    End Property

    Public Shared Property MaxUsersAllowed() As Short
        Get
            Return _MaxUserAllowed
        End Get
        Set(ByVal value As Short)
            _MaxUserAllowed = value
        End Set
    End Property

    Private Shared _DecCode As String = ""

    ''' <summary>A loop bound read from a late-bound count.</summary>
    Public Shared Function chklnt(ByVal value As Object) As Integer
        ' CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. Nothing gives 0, a
        ' non-numeric string throws InvalidCastException, and a value beyond the Integer range
        ' throws OverflowException.
        Return CInt(value)
    End Function

    ''' <summary>The server's address for the log: name=value pairs joined with "; ".</summary>
    Public Shared Function RemoteServerAddress(ByVal ParamArray nameValues() As String) As String
        Dim parts As New List(Of String)
        ' Reads the arguments as name, value pairs: ("Server", "A", "Port", "8") gives "Server=A;
        ' Port=8". With an odd count the bound is Length - 2, so a count of 3 runs only i = 0 and
        ' drops the last name. With no arguments the loop never runs.
        For i As Integer = 0 To nameValues.Length - 2 Step 2
            parts.Add(nameValues(i) & "=" & nameValues(i + 1))
        Next
        ' Returns an empty string when no pair was added.
        Return String.Join("; ", parts)
    End Function

    ''' <summary>The client's log: one dated line a message in BsXbrlLog.txt beside the program.</summary>
    Public Class Logger
        Public Sub Info(ByVal msg As String)
            Write("INFO", msg)
        End Sub

        Public Sub InfoFormat(ByVal format As String, ByVal ParamArray args() As Object)
            ' String.Format runs before Write, so a placeholder index past the end of args throws
            ' FormatException to the caller instead of being caught inside Write.
            Write("INFO", String.Format(format, args))
        End Sub

        Public Sub [Error](ByVal msg As String)
            Write("ERROR", msg)
        End Sub

        Public Sub MethodEntering(ByVal method As String)
            ' Logs the method name as an INFO line that begins with "Entering ".
            Write("INFO", "Entering " & method)
        End Sub

        Private Sub Write(ByVal level As String, ByVal msg As String)
            Try
                ' Each call opens, appends to and closes the file, and writes the date in the
                ' current culture's format, as in "<date> : ERROR msg". Every exception, such as a
                ' file locked by another write or a folder without write access, is caught and
                ' ignored, so the message is lost and the caller is never told.
                IO.File.AppendAllText(Application.StartupPath & "\BsXbrlLog.txt", Date.Now.ToString() & " : " & level & " " & msg & vbCrLf)
            Catch ex As Exception
            End Try
        End Sub
    End Class

End Class
