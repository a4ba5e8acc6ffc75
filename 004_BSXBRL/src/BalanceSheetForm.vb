' Designer-side half of a Windows Forms balance sheet form. It declares the controls: two tree
' grid views with their columns, nested split containers, a ledger list and text box, total labels
' and text boxes, buttons and a grid context menu. It also holds private state that the form's
' event code can share, including a node hashtable, a data set, a remote server object, root nodes
' and drag tracking values. Field initializers run before the constructor body calls
' InitializeComponent. Dispose releases the component container before handing off to the base
' form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws, so the form's window handle and child controls are released either way.
        Try
            ' Owned components are released only on an explicit Dispose call, not from
            ' finalization, where the objects they reference may already have been finalized.
            If disposing Then
                ' _components stays Nothing when no designer component needed a container, so this
                ' check avoids a null reference during Dispose.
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

    Friend WithEvents TreeGridView1 As AdvancedDataGridView.TreeGridView
    Friend WithEvents TreeGridView2 As AdvancedDataGridView.TreeGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents grp_List_text As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Ledger As System.Windows.Forms.TextBox
    Friend WithEvents lst_ledger As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GradientPanel1 As WebControlCS.RegionControl.WebGradientPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Save As FormContCS.vButton
    Friend WithEvents btn_close As FormContCS.vButton
    Friend WithEvents clm_Right1 As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Right2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_liblities_Amount_sum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Left1 As AdvancedDataGridView.TreeGridColumn
    Friend WithEvents clm_Left2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm_Amount_Sum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txt_Assets As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Total_Assets As System.Windows.Forms.Label
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents txt_Liabilities As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Total_Liabilities As System.Windows.Forms.Label
    Friend WithEvents lbl_Balance_sheet As System.Windows.Forms.Label
    Friend WithEvents lbl_Liabilities As System.Windows.Forms.Label
    Friend WithEvents lbl_Assets As System.Windows.Forms.Label
    Friend WithEvents lbl_Final_Total_Status As System.Windows.Forms.Label
    Friend WithEvents btn_FormChange As FormContCS.vButton
    Friend WithEvents btn_GroupMaster As FormContCS.vButton
    Friend WithEvents btn_LedgerMaster As FormContCS.vButton
    Friend WithEvents btn_Export_To_Excel As FormContCS.vButton
    Friend WithEvents ContextMenuStrip_ForGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ModifyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Created with the form, so the table starts empty rather than Nothing, and code can add or
    ''' look up entries without a null check.
    ''' </summary>
    Private _nodeKeyTable As Hashtable = New Hashtable()
    Private _dataSet As DataSet
    ''' <summary>
    ''' A new RemoteServer is constructed for each form instance, during field initialization and
    ''' before the constructor body runs.
    ''' </summary>
    Private _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer()
    Private _codeList As ArrayList
    Private _tempIndex As Integer
    Private _tempOffset As Integer
    Private _keyMode As Integer
    Private _assetRootNode As AdvancedDataGridView.TreeGridNode
    Private _assetsTitle As String
    Private _liabilitiesTitle As String
    Private _assetsSourceTable As String
    Private _liabilitiesSourceTable As String
    ''' <summary>
    ''' These starting values come from AppHelpers.EnumLookup.GetInt at construction time, and so do
    ''' those of _isSyncing, _isDragging, _mouseDownX and _mouseDownY. The two Boolean fields become
    ''' True only when their looked-up integer is nonzero.
    ''' </summary>
    Private _openType As Integer = AppHelpers.EnumLookup.GetInt(161220)
    Private _statusText As String = ""
    Private _dragSourceControl As Control
    Private _selectionKey As String
    Private _isSyncing As Boolean = AppHelpers.EnumLookup.GetInt(161224) <> 0
    ''' <summary>
    ''' Only the liability root starts as a real node. _assetRootNode starts as Nothing, so code
    ''' that reads the asset root before assigning it must handle Nothing.
    ''' </summary>
    Private _liabilityRootNode As AdvancedDataGridView.TreeGridNode = New AdvancedDataGridView.TreeGridNode()
    Private _dragRowIndex As Integer
    Private _dragColumnIndex As Integer
    Private _dragLevel As Integer
    ''' <summary>
    ''' Rectangle is a structure, so _dragBox holds a zero-sized rectangle at the origin until it is
    ''' assigned.
    ''' </summary>
    Private _dragBox As Rectangle
    Private _isDragging As Boolean = AppHelpers.EnumLookup.GetInt(161228) <> 0
    Private _mouseDownX As Integer = AppHelpers.EnumLookup.GetInt(161232)
    Private _mouseDownY As Integer = AppHelpers.EnumLookup.GetInt(161236)
    Private _dragSourceNode As AdvancedDataGridView.TreeGridNode

    ''' <summary>
    ''' Visual Basic runs the field initializers above after the base constructor and before this
    ''' body. Every initialized field is therefore already set when InitializeComponent creates and
    ''' lays out the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
