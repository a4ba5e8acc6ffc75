' Builds the main form and declares the state its other partial parts share. The constructor runs
' designer setup first, then turns on user painting so the form draws itself. Field initializers
' run before the constructor body, so every value read from the AppHelpers lookups is already set
' when InitializeComponent runs. Dispose releases the designer component container before the base
' form cleans up.
Imports System.Data.OleDb
Imports System.Security.Cryptography

Partial Public Class frm_Main
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.

  Public Sub New()

    ' This call is required by the Windows Form Designer.

    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Components are released only when disposing is True. When it is False, that step is skipped.
    If disposing Then
      If _components IsNot Nothing Then
        _components.Dispose()
      End If
    End If
    ' The base form is disposed whatever the value of disposing.
    MyBase.Dispose(disposing)
  End Sub

#Region "Declaration"

  ''' <summary>
  ''' Flags are read as integers and become True for any nonzero value; only zero gives False.
  ''' </summary>
  Dim _isBusy As Boolean = AppHelpers.EnumLookup.GetInt(196836) <> 0
  Dim _busyCount As Integer = AppHelpers.EnumLookup.GetInt(196840)

  ''' <summary>
  ''' Each Thread is bound to its method here but does not run until Start is called, and a Thread
  ''' object can be started only once.
  ''' </summary>
  Dim _workerThread As System.Threading.Thread = New System.Threading.Thread(AddressOf RunLicenseCheck)
  Dim _licenseThread As System.Threading.Thread = New System.Threading.Thread(AddressOf ShowStartupPopup)
  Dim _remoteServer As New RemoteClass.RemoteServer()
  Dim _serverUrl As String = AppHelpers.ManifestDataHolder.GetString2(349589)
  Dim _downloadPath As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.StartupPath(), AppHelpers.ManifestDataHolder.GetString2(3019))
  ''' <summary>
  ''' The upper bound is the looked-up size minus one, so a size of 4096 gives a 4096-byte buffer
  ''' with indexes 0 to 4095.
  ''' </summary>
  Dim _buffer() As Byte = New Byte(AppHelpers.EnumLookup.GetInt(196844) - 1) {}
  Dim _downloadComplete As Boolean = AppHelpers.EnumLookup.GetInt(196848) <> 0
  Dim _companyName As String = ""
  Dim _companyCode As String = ""
  Dim _scaleFactor As Double = AppHelpers.EnumLookup.GetConstant(196852)
  Dim _lastError As String = ""
  Public ds_AllTables As New DataSet
  Public ht_Roles As New Hashtable
  Dim ProcessHook As New SystemProcessHookForm
  Dim _categoryCode As String = ""
  Dim _userName As String = ""
  Dim _pathKey As String = ""
  Dim _machineId As String = ""
  Dim _selectedIndex As Integer = AppHelpers.EnumLookup.GetInt(196860)
  Dim _companyName2 As String = ""
  Dim _reportingPeriod As String = ""

  Dim _idleDuration As TimeSpan = TimeSpan.Zero

  Dim _skipEmptyRows As Boolean = AppHelpers.EnumLookup.GetInt(196864) <> 0
  Dim _retryCount As Integer = AppHelpers.EnumLookup.GetInt(196868)

  Dim _isOnline As Boolean = AppHelpers.EnumLookup.GetInt(196872) <> 0
  Public flg_Gen As Boolean = AppHelpers.EnumLookup.GetInt(196876) <> 0

  Dim _elapsedSeconds As Double = AppHelpers.EnumLookup.GetConstant(196880)
  Dim _isRegistered As Boolean = AppHelpers.EnumLookup.GetInt(196888) <> 0
  Dim _isUpdating As Boolean = AppHelpers.EnumLookup.GetInt(196892) <> 0
  Dim _isSaving As Boolean = AppHelpers.EnumLookup.GetInt(196896) <> 0
  Dim _releaseVersion As String = AppHelpers.ManifestDataHolder.GetString2(349668)
  Dim _progressStep As Integer = AppHelpers.EnumLookup.GetInt(196900)
  Dim _hintPopup As New ToolTip
  ''' <summary>
  ''' These commands are created with no connection or command text set here.
  ''' </summary>
  Dim _command As OleDbCommand = New OleDbCommand
  Dim _insertCommand As OleDbCommand = New OleDbCommand
  Dim _deleteCommand As OleDbCommand = New OleDbCommand
  Dim _detailCommand As OleDbCommand = New OleDbCommand
  Dim _command2 As OleDbCommand = New OleDbCommand
  Dim _lookupCommand As OleDbCommand = New OleDbCommand
  Dim _pendingList As New ArrayList

  ''' <summary>
  ''' Shared fields, so one TripleDES provider and one MD5 provider are used by every frm_Main
  ''' instance.
  ''' </summary>
  Private Shared _tripleDes As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
  Private Shared _md5Hasher As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()

#End Region

End Class
