' A form whose constructor creates a WebBrowser and then the components container, and whose
' Dispose frees that container only when disposing is True.
Option Explicit On

Partial Public Class frm_NotesControlDev
    Inherits System.Windows.Forms.Form

#Region " Windows Form デザイナで生成されたコード "

    Private _components As System.ComponentModel.IContainer

    Private _webBrowser As System.Windows.Forms.WebBrowser
    Public Sub New()
        _webBrowser = New WebBrowser
        InitializeComponent()

    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
        Finally
            ' This runs in Finally so the base form still disposes even if freeing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private _secondaryText As String = ""

    ' The form's designer piece is not in the source; this builds only the components container.
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
    End Sub

#End Region

End Class
