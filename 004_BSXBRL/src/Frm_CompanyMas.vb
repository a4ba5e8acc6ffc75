' Declares part of a Windows Forms form: its event-enabled controls, instance fields with initial
' values, a constructor and the disposal override. Each path-like string field is set by passing
' the application base path and a string fetched from ManifestDataHolder by numeric id to
' FilterBuilder.BuildFilter. Two public flags take their values from ManifestKeyHolder integers.
' The constructor builds the controls through InitializeComponent, and Dispose releases the
' component container before handing off to the base form.
Imports MstHtmlEditor.MstHTMLEditor
Imports WebControl
Imports unvell.ReoGrid.Data
Imports unvell.ReoGrid
Imports unvell.ReoGrid.IO.OpenXML.Schema
Imports unvell.ReoGrid.Formula
Imports System
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports WebControlCS.RegionControl
Imports App

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents so that methods with Handles clauses can subscribe to their
    ''' events. Each field stays Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents rbtn_RPyes As WebControl.WebRadiobutton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents rbtn_SCno As WebControl.WebRadiobutton
    Friend WithEvents rbtn_SCyes As WebControl.WebRadiobutton
    Friend WithEvents Label34 As WebControl.WebLable
    Friend WithEvents cmb_comptype As WebControl.WebCombo
    Friend WithEvents Chk_YrOfOp As WebControl.WebCheckbox
    Friend WithEvents Label29 As WebControl.WebLable
    Friend WithEvents Label28 As WebControl.WebLable
    Friend WithEvents txt_displayname As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Label41 As WebControl.WebLable
    Friend WithEvents Label40 As WebControl.WebLable
    Friend WithEvents Label42 As WebControl.WebLable
    Friend WithEvents Label39 As WebControl.WebLable
    Friend WithEvents Label37 As WebControl.WebLable
    Friend WithEvents Label36 As WebControl.WebLable
    Friend WithEvents Label35 As WebControl.WebLable
    Friend WithEvents Label33 As WebControl.WebLable
    Friend WithEvents Label32 As WebControl.WebLable
    Friend WithEvents Label31 As WebControl.WebLable
    Friend WithEvents Label30 As WebControl.WebLable
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents txt_paidup As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_authorized As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label43 As WebControl.WebLable
    Friend WithEvents Label38 As WebControl.WebLable
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents txt_mcapassword As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_McaUserid As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label44 As WebControl.WebLable
    Friend WithEvents Label45 As WebControl.WebLable
    ''' <summary>
    ''' DoWork handlers run on a thread-pool thread, so any work there must not touch the form's
    ''' controls directly. UI updates belong in ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' This is True when the stored integer is non-zero; positive and negative values both count as
    ''' set, and only zero gives False.
    ''' </summary>
    Public result As Boolean = ManifestKeyHolder.GetInt(101252) <> 0
    ''' <summary>
    ''' These initializers run once per instance, before the constructor body. If any lookup or
    ''' BuildFilter call throws, creating the form fails.
    ''' </summary>
    Dim _companyDbPath As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120427))
    Dim _companyKeyPrimary As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120458))
    Dim _companyKeySecondary As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120489))
    Dim _companyKey As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120520))
    Dim _tempCompanyKey As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120551))
    Dim _primaryKey As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120582))
    Dim _secondaryKey As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120613))
    Dim _reportKeyOne As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120644))
    Dim _companyCode As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120675))
    Dim _companyKey2 As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120706))
    Dim _reportKeyTwo As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120737))
    Dim _primaryCompanyKey As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120768))
    Dim _secondaryCompanyKey As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120799))
    Dim _companyCode2 As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120830))
    Dim _secondaryCompanyCode As String = FilterBuilder.BuildFilter(AppPaths2.GetBasePath(), ManifestDataHolder.GetString2(120861))
    ''' <summary>
    ''' This field starts as Nothing and must be assigned before any member access.
    ''' </summary>
    Dim _dataSet1 As DataSet
    ''' <summary>
    ''' It starts as an empty string rather than Nothing, so string operations on it succeed before
    ''' it is set.
    ''' </summary>
    Dim _accessDatabasePath As String = ""
    ''' <summary>
    ''' It follows the same non-zero rule as result, with its own key.
    ''' </summary>
    Public ldFromLogin As Boolean = ManifestKeyHolder.GetInt(101256) <> 0
    ''' <summary>
    ''' One RemoteServer instance is created per form, at the same time as the other field
    ''' initializers.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' It defaults to 0 until assigned.
    ''' </summary>
    Dim _companyId As Integer
    Dim _dataSet As DataSet
    Dim _intValue2 As Integer

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so every control is still Nothing while
    ''' those values are computed.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not when disposing is
        ' False during finalization.
        If disposing Then
            ' This guards against a form whose container was never created.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' This runs whether or not the container exists, so the base Form still releases its
        ' handle and child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class
