' Designer-generated half of a Windows form that holds year codes, datasets, a data table, a key
' string and a remote server object, and overrides Dispose to release the designer's component
' container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_Detailsofsharecapital
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

#Region "Declaration"
    ''' <summary>
    ''' Field initializers like this lookup run when the form is constructed, before
    ''' InitializeComponent.
    ''' </summary>
    Private _pageCount As Integer = AppHelpers.EnumLookup.GetInt(150408)
    Private _currentYearCode As Integer
    Private _shareDataSet As DataSet
    Private _previousYearCode As Integer = AppHelpers.EnumLookup.GetInt(150412)
    Private _shareDataSet2 As New DataSet
    Private _currentKeyText As String = ""
    Private _shareDataTable As DataTable
    Private _remoteServer As New RemoteClass.RemoteServer
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose call, not during finalization.
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            ' Sitting in Finally, the base cleanup still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
