' Declares part of a Windows form whose constructor builds the designer controls, whose fields
' hold form state and a remote server object, and whose disposal releases the component container
' before the base form.
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports Ionic.Zip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_DirectorMas
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents btn_verify As System.Windows.Forms.Button
    Friend WithEvents btn_Auto As Button
    Friend WithEvents CheckBox1 As CheckBox

    Public DirID As Integer
    Public Status As Boolean = False
    Public din_exist As Boolean = False
    Public result As Boolean = False
    Dim _connectionString As String = ""
    Dim _columnMap As Collections.Hashtable
    ''' <summary>
    ''' VB field initializers run before the constructor body, so this object exists before
    ''' InitializeComponent runs.
    ''' </summary>
    Dim _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, never during finalization; the base
        ' form is disposed in both cases.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
