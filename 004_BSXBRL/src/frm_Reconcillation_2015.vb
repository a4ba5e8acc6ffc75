' Declares the controls, lifetime handling and per-instance state of a Windows Forms
' reconciliation form. The constructor runs InitializeComponent, and Dispose releases the
' component container before the base form. The data fields start empty and are filled by other
' members of the class.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Reconcillation_2015
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs if disposing the
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call, and only if a container
            ' was created.
            If disposing Then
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

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves its handlers to that control.
    ''' </summary>
    Friend WithEvents EndingNumberBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ClearAllButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ComparisonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DifferenceGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DifferenceLabel As System.Windows.Forms.Label
    Friend WithEvents DifferenceValueBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents DifferenceNumberBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents CurrentValueLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentNumberLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentValueBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents CurrentNumberBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents ComparisonLabel As System.Windows.Forms.Label
    Friend WithEvents ComparisonValueLabel As System.Windows.Forms.Label
    Friend WithEvents ComparisonNumberLabel As System.Windows.Forms.Label
    Friend WithEvents ComparisonNoteLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The increase fields come in value and number pairs, one pair for each category.
    ''' </summary>
    Friend WithEvents IncreaseValueOtherAllotmentBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents IncreaseNumberOtherAllotmentBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents IncreaseValueOtherPlacementBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents IncreaseNumberOtherPlacementBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents IncreaseEmployeeLabel As System.Windows.Forms.Label
    Friend WithEvents IncreaseValueEmployeeBox As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents IncreaseNumberEmployeeBox As Microsoft.Web.WebUtil.WebTextBox

    ''' <summary>
    ''' A RemoteServer instance is created as a field initializer with each form, before the
    ''' constructor body runs.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    Dim SelectedYear As Integer
    ''' <summary>
    ''' Both DataSets stay Nothing until code assigns them, so readers must check for that first.
    ''' </summary>
    Dim ReconciliationData As DataSet
    Dim ReferenceData As DataSet
    Dim SelectedType As String = ""
End Class
