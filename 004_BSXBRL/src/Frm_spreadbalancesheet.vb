' A Windows Forms form that hosts a TreeGridView and holds a large set of private working state:
' hashtables, datasets and data tables, a RemoteServer instance, text fields, and integer and
' Boolean settings. Its starting integer and flag values are looked up through
' AppHelpers.EnumLookup.GetInt when an instance is created. The constructor builds the designer
' controls, and Dispose releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents tgv As AdvancedDataGridView.TreeGridView

    Private _currentKey As String
    Private _cache As New Hashtable
    ''' <summary>
    ''' Each integer field gets its starting value from AppHelpers.EnumLookup.GetInt with its own
    ''' numeric key, and field initializers run before the constructor body.
    ''' </summary>
    Private _currentRow As Integer = AppHelpers.EnumLookup.GetInt(320152)
    Private _pageNumber As Integer = AppHelpers.EnumLookup.GetInt(320156)
    Private _currentColumn As Integer = AppHelpers.EnumLookup.GetInt(320160)
    Private _childCount As Integer = AppHelpers.EnumLookup.GetInt(320164)
    Private _periodId As Integer = AppHelpers.EnumLookup.GetInt(320168)
    Private _dataSet As New DataSet
    Private _batchSize As Integer = AppHelpers.EnumLookup.GetInt(320172)
    Private _resultList As ArrayList
    Private _dataTable As New DataTable
    Private _currentRow2 As DataRow
    Private ReportData As New DataSet
    Private RowHeaders As New Hashtable
    Private ColumnHeaders As New Hashtable
    Private SavedValues As New Hashtable
    Private _cellValues As New Hashtable
    Private ReportMode As Double
    Private StartColumn As String
    Private EndColumn As String
    Private _remoteServer As New RemoteClass.RemoteServer
    Private _filterText As String = ""
    ''' <summary>
    ''' A flag is True only when its looked-up integer is nonzero, so a lookup result of 0 gives
    ''' False.
    ''' </summary>
    Private UseMemberFilter As Boolean = AppHelpers.EnumLookup.GetInt(320176) <> 0
    Private TypeFilterEnabled As Boolean = AppHelpers.EnumLookup.GetInt(320180) <> 0
    Private MemberTypeEnabled As Boolean = AppHelpers.EnumLookup.GetInt(320184) <> 0
    Private _hasSavedState As Boolean = AppHelpers.EnumLookup.GetInt(320188) <> 0
    Private _currentKey2 As String = ""
    Private _endColumnText As String = ""
    Private _codeText As String = ""
    Private _isReadOnly As Boolean = AppHelpers.EnumLookup.GetInt(320192) <> 0
    Private _companyName As String = ""
    Private _currencyCode As String = ""
    Private LookupData As DataSet
    Private _filterText2 As String = ""
    Private _filterText3 As String = ""
    Private _searchText As String = ""
    Private YearMode As Integer = AppHelpers.EnumLookup.GetInt(320196)
    Private _selectedMember As String = ""
    Private PeriodYear As Integer = AppHelpers.EnumLookup.GetInt(320200)
    Private _hasChanges As Boolean = AppHelpers.EnumLookup.GetInt(320204) <> 0
    Private SessionKey As String = ""
    Private _moduleName As String = ""
    Private _columnCount As Integer = AppHelpers.EnumLookup.GetInt(320208)
    Private LayoutMode As Integer = AppHelpers.EnumLookup.GetInt(320212)
    Private _memberTable As New DataTable
    Private _equityTable As DataTable
    ''' <summary>
    ''' Because this field is Shared, every instance of the form reads and writes the same value.
    ''' </summary>
    Public Shared Value_frmCtrl As String = ""

    ''' <summary>
    ''' By the time InitializeComponent builds the designer controls, all the field initializers
    ''' above have already run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs if disposing the components
        ' throws.
        Try
            ' The components are released only on an explicit Dispose call; a finalizer call
            ' passes disposing as False and skips them.
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
