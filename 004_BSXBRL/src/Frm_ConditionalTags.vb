' Declares a dialog with three HTML editors, nested split panels, two labels and Save/Close
' buttons, plus fields for an element name, a remote server client, an options table and a public
' save flag. The constructor builds the controls, and Dispose releases the component container
' before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Frm_ConditionalTags
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents HtmlEditor2 As SpiceLogic.WinHTMLEditor.HTMLEditor
    Friend WithEvents HtmlEditor1 As SpiceLogic.WinHTMLEditor.HTMLEditor
    Friend WithEvents HtmlEditor3 As SpiceLogic.WinHTMLEditor.HTMLEditor
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Dim _elementName As String = ""
    ''' <summary>
    ''' A new remote server client is created for every form instance, when the field initializers
    ''' run.
    ''' </summary>
    Dim _remoteServer As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Dim _optionsTable As DataTable

    ''' <summary>
    ''' True whenever the looked-up integer is nonzero. It is read once per instance, and other code
    ''' can overwrite it because it is public.
    ''' </summary>
    Public _SaveFlg As Boolean = AppHelpers.EnumLookup.GetInt(496248) <> 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                ' The container is only disposed on an explicit Dispose call and only if it
                ' exists.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            ' Runs in Finally, so the base form is still disposed even if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
