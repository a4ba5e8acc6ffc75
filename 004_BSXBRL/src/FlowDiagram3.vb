' Designer-side part of a user control whose buttons, split button with context menu, picture
' boxes, labels and panel are WithEvents fields, so Handles clauses can bind to their events.
' Construction builds the controls first and then applies control styles read from the manifest
' key holder. Disposal releases the component container before the base control.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FlowDiagram3
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents btn_NT2 As FormContCS.vButton
    Friend WithEvents PictureBox33 As PictureBox
    Friend WithEvents PictureBox34 As PictureBox
    Friend WithEvents PictureBox35 As PictureBox
    Friend WithEvents PictureBox36 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox15 As PictureBox
    Friend WithEvents PictureBox16 As PictureBox
    Friend WithEvents PictureBox20 As PictureBox
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents PictureBox17 As PictureBox
    Friend WithEvents btn_importXml As FormContCS.vButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Vbtn_Video As FormContCS.vButton
    Friend WithEvents btn_importXmlNew As FormContCS.vSplitButton
    Friend WithEvents Xml_Menu As ContextMenuStrip

    Dim _remoteServer As New RemoteClass.RemoteServer
    Private _dataSet As DataSet
    ''' <summary>
    ''' This is evaluated once per instance as a field initializer, before the constructor body
    ''' runs; any nonzero integer from the key holder gives True.
    ''' </summary>
    Dim _isReady As Boolean = CBool(App.ManifestKeyHolder.GetInt(6360))
    Dim _toolTip As New ToolTip()

    ''' <summary>
    ''' Styles are set only after InitializeComponent, and both the style flags and their on/off
    ''' value come from manifest integers cast to ControlStyles and Boolean.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(CType(App.ManifestKeyHolder.GetInt(6364), ControlStyles), CBool(App.ManifestKeyHolder.GetInt(6368)))

    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container field can be Nothing, so it is checked before it is disposed.
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' This runs on every call, so the base control is also cleaned up when disposing is False.
        MyBase.Dispose(disposing)
    End Sub
End Class
