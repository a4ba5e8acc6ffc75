' Declares the designer half of a Windows Forms form. The constructor builds the controls through
' InitializeComponent, and Dispose releases the component container. The variable region holds the
' form's working state: DataSets and DataTables for report notes and taxonomy, OleDb objects,
' tree-grid node references for Excel auto fill, file paths, period strings and flags. Many
' counters and flags start from App.ManifestKeyHolder integers, and many strings start from
' App.ManifestDataHolder. All of these are set as field initializers each time an instance is
' created.
Imports System.Data.OleDb
Imports System.Text
Imports AdvancedDataGridView
Imports WebControl

Imports sysFile
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_GenerateXml2012_14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visual Basic runs the field initializers, including every ManifestKeyHolder and
    ''' ManifestDataHolder lookup below, before the body of this constructor runs. Those values are
    ''' therefore already set before InitializeComponent creates any control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form still disposes even if disposing the container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True). During
            ' finalization they are left alone.
            If disposing Then
                ' _components stays Nothing when no designer component was added to it, so it is
                ' checked first.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents txt_Srn1 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label

    ''' <summary>
    ''' One editor instance is created with the form and kept for the form's whole lifetime.
    ''' </summary>
    Public _htmlEditor As New SpiceLogic.WinHTMLEditor.HTMLEditor ' For Creating Footnote in Taxonomyviewer,Adding Footnote to Tagged Element
#Region "Variable declaration"
    Dim _remoteServer As New RemoteClass.RemoteServer
    Public ModelDataSet As DataSet        'Local using in Report(Notes) Save ,Retrieve And also Generating Json within the form
    Public dt_SaveData As DataTable ' For Saving report (Notes) to the DataBase Temporarily
    Dim _reportTable As DataTable
    ''' <summary>
    ''' Boolean fields like this one are derived by comparing the stored integer with zero. For
    ''' example, GetInt returning 1 or -1 gives True, and 0 gives False.
    ''' </summary>
    Dim _expandOnLoad As Boolean = App.ManifestKeyHolder.GetInt(593420) <> 0
    Dim _lastSearchText As String = ""
    ''' <summary>
    ''' Hashtable fields start as Nothing, so they must be created before any lookup or insert.
    ''' </summary>
    Dim _nodePathsByKey As Hashtable
    ''' <summary>
    ''' Unlike the other ArrayList fields, which start as Nothing, this list exists from
    ''' construction.
    ''' </summary>
    Dim _changedNodes As New ArrayList
    Public mdl_Voucher As DataSet

    Public mdl_year As Decimal
    Dim _currentLabel As String = ""
    Dim _currentCode As String = ""
    Dim _levelLookup As Hashtable
    Dim _accessConnection As OleDbConnection
    Dim _accessCommand As OleDbCommand
    Dim _accessAdapter As OleDbDataAdapter
    Dim _connectionString As String = ""
    Dim _lastError As String = ""
    ''' <summary>
    ''' Counters start from stored integers rather than from a literal zero.
    ''' </summary>
    Dim _rowCounter As Integer = App.ManifestKeyHolder.GetInt(593424)

    Public dt_taxonomy As DataTable 'Filling Taxonomy  in TaxonomyViewver
    Dim _rowCounter2 As Integer = App.ManifestKeyHolder.GetInt(593428)
    Dim _levelCounter As Integer = App.ManifestKeyHolder.GetInt(593432)
    Dim _columnCounter As Integer = App.ManifestKeyHolder.GetInt(593436)
    Dim _templateName As String = ""

    ' Excel Auto Fill
    Public LinkScheduleNode As TreeGridNode = Nothing
    Public LinkScheduleNodeWith As TreeGridNode = Nothing
    Public AffectedRow As Integer = App.ManifestKeyHolder.GetInt(593440)
    Public AffectedColumn As Integer = App.ManifestKeyHolder.GetInt(593444)
    Public LabelCol As Integer = App.ManifestKeyHolder.GetInt(593448)
    Public LvlOfRounding As Integer = App.ManifestKeyHolder.GetInt(593452)
    ''' <summary>
    ''' AutoFill uses the same nonzero-means-True rule as _expandOnLoad.
    ''' </summary>
    Public AutoFill As Boolean = App.ManifestKeyHolder.GetInt(593456) <> 0

    'Object Decleration for Excel Export

    Dim _pendingNodes As ArrayList
    Dim _removedNodes As ArrayList
    Dim _xbrlPath As String = ""
    Dim _outputPath As String = ""
    Dim _templatePath As String = ""
    Dim _fileName As String = ""
    Dim _periodStart As String = ""
    Dim _periodEnd As String = ""

    Public Save_Flag As Boolean = App.ManifestKeyHolder.GetInt(593460) <> 0
    Public SaveWidFootNote_Flag As Boolean = App.ManifestKeyHolder.GetInt(593464) <> 0

    'variable for editing footnote from taxonomyviewer
    Public CurrYrFootNote As String = ""
    Public PrvYrFootNote As String = ""

    Dim _footNoteNodes As ArrayList
    Dim _currentRows As ArrayList
    Dim ReportTitle As String = ""
    ''' <summary>
    ''' Shadows hides the inherited Form member of the same name. Inside this class, CompanyName
    ''' refers to this string field and not to the base member.
    ''' </summary>
    Private Shadows CompanyName As String = ""
    Dim CompositeKey As String = ""
    Dim _closingCode As String = App.ManifestDataHolder.GetString2(581715)
    Dim ReportHeading As String = ""
    Public NatureOfReport As String = ""
    Dim ReportPeriodType As String = ""
    Dim ReportDate As String = ""

    Dim _openingCode As String = App.ManifestDataHolder.GetString2(628506)
    Dim _meetingCode As String = App.ManifestDataHolder.GetString2(628866)
    ''' <summary>
    ''' The field is typed Object, so although it starts as a string it can later hold values of
    ''' other types.
    ''' </summary>
    Dim _clipboardValue As Object = App.ManifestDataHolder.GetString2(629224)
    Dim _cellValue As String = App.ManifestDataHolder.GetString2(629630)
    Dim _cellFormula As String = App.ManifestDataHolder.GetString2(630008)
    Dim _cellAddress As String = App.ManifestDataHolder.GetString2(630392)
    Dim _categoryCode As String = App.ManifestDataHolder.GetString2(630802)
    Dim _detailCode As String = App.ManifestDataHolder.GetString2(631166)
    Dim _noteBody As String = App.ManifestDataHolder.GetString2(631568)
    Dim _cxyCode As String = App.ManifestDataHolder.GetString2(631990)
    Dim _linkedSheet As String = App.ManifestDataHolder.GetString2(107292)

    Dim _columnIndexes As ArrayList
    Dim _labelBuilder As StringBuilder
    Dim _errorList As ArrayList
    Dim _isLoading As Boolean = App.ManifestKeyHolder.GetInt(593468) <> 0
    Dim _defaultLevel As Integer = App.ManifestKeyHolder.GetInt(593472)
    Dim _keyPrefix As String = ""
    Dim _draftFolder As String = ""

#End Region


End Class
