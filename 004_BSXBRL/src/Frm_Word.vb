Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports unvell.ReoGrid.Data
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared but never assigned here, so Dispose only disposes it when something else has set
    ''' it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents UpdateFlash1 As UpdateFlash



    Private _rowSource As DataTable          'Module table
    Private _financialTable As DataTable             'Template (according to the module table)

    Private _currentFileName As String = ""      'Current Document category
    ''' <summary>
    ''' These three Hashtables are Nothing until assigned elsewhere, so they must be created before
    ''' any lookup or Add.
    ''' </summary>
    Dim _tagLookup As Hashtable
    Dim _elementLookup As Hashtable
    Dim _contextLookup As Hashtable

    ''' <summary>
    ''' Created with the form, so it is never Nothing. Items come back as Object and need a cast.
    ''' </summary>
    Dim _pendingItems As New ArrayList      '用于剔除 xbrl tags 中 重复的 context 变为 dimensionless，然后按 结构的 顺序排列
    Dim _selectedItems As New ArrayList      '用于 用于剔除 xbrl tags 中 重复的 context 的末尾的 后缀，然后按 结构的 顺序排列
    Dim NodeList As ArrayList

    ''' <summary>
    ''' Field initializers run before the body of New, so these lookups happen before any control
    ''' exists.
    ''' </summary>
    Dim _currentRowIndex As Integer = AppHelpers.EnumLookup.GetInt(379228)      '是否完成cache在saving的过程中

    Dim _currentFilePath As String = ""      '是否完成文本处理sync_LineInfoItem


    Dim RowSequence As Integer = AppHelpers.EnumLookup.GetInt(379232)      '用于是否加载 NewInsertTable

    ''' <summary>
    ''' Nothing until assigned, unlike _dataSet, which is created with the form.
    ''' </summary>
    Dim ResultTable As DataTable        '用于存放 新插入的table的数据，然后传到服务器，最后从服务器上又下载过来
    Dim NodePaths As Hashtable        '存放新建表格 的内部嵌入链接的html 字符串hashtable

    '2018年3月20日 将 remoteserver定义为私有的,无ip地址的远程连接
    Private _remoteServer As New RemoteClass.RemoteServer


    ''' <summary>
    ''' Any nonzero value from the lookup gives True, and only zero gives False.
    ''' </summary>
    Private _isLoaded As Boolean = AppHelpers.EnumLookup.GetInt(379236) <> 0      '用于是否加载 服务器上的table和labels excel文件信息

    Private _isDirty As Boolean = AppHelpers.EnumLookup.GetInt(379240) <> 0      '用于在登录界面指定 是否加载过模板文件


    Private _autoExpandEnabled As Boolean = AppHelpers.EnumLookup.GetInt(379244) <> 0      '用于在登录界面指定 是否加载过标签excel sheet


    Private _wordDocument As Word.Document        ' 用于加载word

    Private _richDocument As DevExpress.XtraRichEdit.API.Native.Document

    Public ClpData As Object


    '2017年4月18日 一个文件保存的 路径 FileName
    Private _currentDocumentName As String = AppHelpers.ManifestDataHolder.GetString2(8274)

    Private _dataSet As DataSet = New DataSet

    '2017年6月24日 用于判断是否需要更新或者插入数据 Hashtable 是<<>> 1，第一个键是 元素名  <> 第二个键 是  ContextRef 对的 然后是 html字符串的或者空格  隐藏的
    Private _sheetCache As Hashtable = New Hashtable

    Private _isPreviewing As Boolean = AppHelpers.EnumLookup.GetInt(379248) <> 0


    Dim _convertedTable As DataTable

    Dim _statusText As String = ""                        '用于 恢复表格中存在 的可折叠或者不可折叠的tr时 每一个tr的字符串样式

    ''' <summary>
    ''' Nothing until assigned, unlike _nodeList, which is created with the form.
    ''' </summary>
    Dim _changedNodes As ArrayList  'list中的每个子数组之间用分隔符key分开 split(key)
    Dim _logBuilder As StringBuilder

    Dim _nodeList As New ArrayList    'SFP 情况


    Private _isSyncing As Boolean = AppHelpers.EnumLookup.GetInt(379252) <> 0



    Private RootIndex As Integer = AppHelpers.EnumLookup.GetInt(379256)


    Private _selectedTag As String = ""


    Private _selectedPeriod As String = ""

    Private _clickedRowIndex As Integer = AppHelpers.EnumLookup.GetInt(379260)


    Private _clickedColumnIndex As Integer = AppHelpers.EnumLookup.GetInt(379264)

    Private _rowCount As Integer = AppHelpers.EnumLookup.GetInt(379268)

    ''' <summary>
    ''' Shared across every Frm_Word window, so a value set by one window is still visible after
    ''' another opens.
    ''' </summary>
    Public Shared Value_frmCtrl As String

    ''' <summary>
    ''' InitializeComponent has to run before any control field is used, because they are all
    ''' Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Container components are released only on an explicit Dispose, not during finalization,
        ' when managed objects may already be gone.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
