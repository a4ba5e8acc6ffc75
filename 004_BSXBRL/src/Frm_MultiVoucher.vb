' Declares a Windows Forms form whose fields hold per-instance state (debit and credit row lists,
' record, company and year IDs, edit and delete flags, currency, exchange rate) and a
' RemoteClass.RemoteServer created with each form. Every numeric field except _creditRowCount
' starts from an AppHelpers.EnumLookup call rather than a literal.
Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer
    Public openfile As Int32 = AppHelpers.EnumLookup.GetInt(533668)
    ''' <summary>
    ''' Assigning Nothing to an Integer gives it the default value 0.
    ''' </summary>
    Private _creditRowCount As Integer = Nothing
    Dim _debitRows As New ArrayList
    Private _currentDataRow As DataRow
    Dim _creditRows As New ArrayList
    Dim _recordId As Integer = AppHelpers.EnumLookup.GetInt(533672)
    ''' <summary>
    ''' A nonzero lookup result makes this True, and zero makes it False.
    ''' </summary>
    Dim _isEditMode As Boolean = AppHelpers.EnumLookup.GetInt(533676) <> 0
    Dim _deleteReason As String = ""
    Dim _currentText As String = ""
    Dim _creditAccountSearch As String = ""
    Dim _companyId As Integer = AppHelpers.EnumLookup.GetInt(533680)
    Dim _yearId As Integer = AppHelpers.EnumLookup.GetInt(533684)
    Dim _entryMode As Integer = AppHelpers.EnumLookup.GetInt(533688)
    Dim _currentValue As Double = AppHelpers.EnumLookup.GetConstant(533692)
    Dim _totalCredit As Double = AppHelpers.EnumLookup.GetConstant(533700)
    Dim _currency As String = ""
    Public origin1 As Integer = AppHelpers.EnumLookup.GetInt(533708)
    Dim _focusedControlName As String = ""
    Dim _exchangeRate As Double = AppHelpers.EnumLookup.GetConstant(533712)
    Dim _tempList As New ArrayList
    Dim _pendingItems As New ArrayList
    Dim _deleteMode As Integer = AppHelpers.EnumLookup.GetInt(533720)
    Dim _activeSection As Integer = AppHelpers.EnumLookup.GetInt(533724)
    Dim _rowSequence As Integer = AppHelpers.EnumLookup.GetInt(533728)
    Dim _keyStateFlag As Integer = AppHelpers.EnumLookup.GetInt(533732)
    Public AttachdLedgr As String = ""
    Public AttachdLedgrId As Integer = AppHelpers.EnumLookup.GetInt(533736)
    Dim ValidVchcheck As Integer = AppHelpers.EnumLookup.GetInt(533740)
    Dim _statusText As String = ""
    Dim _remoteServer As New RemoteClass.RemoteServer
    Dim _optionValue As Double = AppHelpers.EnumLookup.GetConstant(533744)

    ''' <summary>
    ''' InitializeComponent must run before any control on the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container may be Nothing, so it is checked first to avoid a
            ' NullReferenceException.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so the form's own resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
