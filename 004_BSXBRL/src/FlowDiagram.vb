' Designer-backed user control that lays out picture boxes, a panel and labels for a diagram, and
' keeps a remote server link, a dataset, an initialization flag and a tooltip alongside them. The
' constructor builds the controls first and then sets a paint style, and Dispose releases the
' component container before handing off to the base class.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FlowDiagram
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents PictureBox28 As PictureBox
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents PictureBox27 As PictureBox
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents PictureBox10 As PictureBox
    Friend WithEvents PictureBox11 As PictureBox
    Friend WithEvents PictureBox12 As PictureBox
    Friend WithEvents PictureBox13 As PictureBox
    Friend WithEvents PictureBox14 As PictureBox
    Friend WithEvents PictureBox15 As PictureBox
    Friend WithEvents PictureBox17 As PictureBox
    Friend WithEvents PictureBox18 As PictureBox
    Friend WithEvents PictureBox19 As PictureBox
    Friend WithEvents PictureBox21 As PictureBox
    Friend WithEvents PictureBox22 As PictureBox
    Friend WithEvents PictureBox24 As PictureBox
    Friend WithEvents PictureBox25 As PictureBox
    Friend WithEvents PictureBox26 As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label

    ''' <summary>
    ''' Created by the field initializer, so each control instance has its own RemoteServer before
    ''' the constructor body runs.
    ''' </summary>
    Dim _remoteServerLink As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    ''' <summary>
    ''' Starts as Nothing until something assigns it.
    ''' </summary>
    Private _dataStore As DataSet

    ''' <summary>
    ''' Starts False for each new instance.
    ''' </summary>
    Private _isInitialized As Boolean = False

    ''' <summary>
    ''' A single ToolTip instance kept for this control.
    ''' </summary>
    Dim _helpTips As New ToolTip()

    ''' <summary>
    ''' InitializeControls must run before SetStyle so the child controls exist first;
    ''' AllPaintingInWmPaint skips the separate background erase to reduce flicker.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeControls()

        ' Add any initialization after the InitializeComponent() call.
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)


    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer, and
        ' _components can be Nothing.
        If disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs in both cases so the base control also frees its handle and children.
        MyBase.Dispose(disposing)
    End Sub
End Class
