' Windows Forms class whose declarations here hold its buttons, group boxes, labels and web text
' boxes, plus shared state: a remote server object, a selected row index, two datasets and a
' status string. The constructor runs InitializeComponent to build the controls, and Dispose
' releases the component container before base disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Reconcillation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if disposing the components throws.
        Try
            ' Managed components are released only on explicit disposal, not during finalization.
            If disposing Then
                If _components IsNot Nothing Then
                    _components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents btn_Close As Button
    Friend WithEvents btn_ClearAll As Button
    Friend WithEvents btn_Save As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txt_diffofvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_diffnumshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents txt_valueofsharecurryaer As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_numofcurrshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label26 As Label

    ''' <summary>
    ''' VB runs field initializers before the constructor body, so this object exists before
    ''' InitializeComponent.
    ''' </summary>
    Dim _remoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Starts at 0, and both datasets start as Nothing, until other code assigns them.
    ''' </summary>
    Dim _selectedRow As Integer
    Dim _reconcileData As DataSet
    Dim _offeringData As DataSet
    Dim _statusText As String = ""


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class
