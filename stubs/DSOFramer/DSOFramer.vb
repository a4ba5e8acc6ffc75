' Stand-in for the DSOFramer document-frame ActiveX (AxDSOFramer.AxFramerControl, DSOFramer; COM, not available
' here): a control that opens a file as a Word document of the Office stand-in, shows its text, and saves or
' closes it. Only the members the callers use.
Imports WordApp = Microsoft.Office.Interop.Word

Namespace DSOFramer
    Public Enum dsoActivationPolicy
        dsoDefaultBehavior = 0
        dsoKeepUIActiveOnAppDeactive = 1
        dsoCompatibilityMode = 2
        dsoActivateDoubleclick = 4
        DISABLE_EXTERNAL_DOCUMENT_LINKS = 8
    End Enum
End Namespace

Namespace AxDSOFramer

    Public Class _DFramerCtlEvents_OnFileCommandEvent
        Public item As Integer
        Public cancel As Boolean
        Public Sub New(ByVal item As Integer, ByVal cancel As Boolean)
            Me.item = item
            Me.cancel = cancel
        End Sub
    End Class

    Public Delegate Sub _DFramerCtlEvents_OnFileCommandEventHandler(ByVal sender As Object, ByVal e As _DFramerCtlEvents_OnFileCommandEvent)

    Public Class AxFramerControl
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>The designer brackets the control's settings with these, as with any ActiveX host.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private Shared ReadOnly _word As New WordApp.Application()
        Private ReadOnly _text As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        Private _doc As WordApp.Document

        Public Event OnFileCommand As _DFramerCtlEvents_OnFileCommandEventHandler
        ''' <summary>
        ''' In this stub the policy is only stored and nothing acts on it.
        ''' </summary>
        Public Property ActivationPolicy As DSOFramer.dsoActivationPolicy
        Public Property OcxState As AxHost.State

        Public Sub New()
            Controls.Add(_text)
        End Sub

        Public ReadOnly Property ActiveDocument As Object
            Get
                Return _doc
            End Get
        End Property

        Public ReadOnly Property DocumentOpened As Boolean
            Get
                Return _doc IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' The readOnly, progId and web credential arguments are ignored in this stub, and the
        ''' file's text is only shown in a read-only text box. The real control uses these arguments
        ''' and hosts the Office application's own editing window.
        ''' </summary>
        Public Sub Open(ByVal document As Object, Optional ByVal [readOnly] As Object = Nothing, Optional ByVal progId As Object = Nothing, Optional ByVal webUsername As Object = Nothing, Optional ByVal webPassword As Object = Nothing)
            Close()
            _doc = _word.Documents.Open(CStr(document))
            _text.Text = _doc.Content.Text
        End Sub

        Public Sub Save(Optional ByVal saveAsDocument As Object = Nothing, Optional ByVal overwriteExisting As Object = Nothing, Optional ByVal webUsername As Object = Nothing, Optional ByVal webPassword As Object = Nothing)
            If _doc Is Nothing Then Return
            Dim e As New _DFramerCtlEvents_OnFileCommandEvent(3, False)
            RaiseEvent OnFileCommand(Me, e)
            If e.cancel Then Return
            If saveAsDocument Is Nothing Then _doc.Save() Else _doc.SaveAs(CStr(saveAsDocument))
        End Sub

        Public Sub SaveAs(ByVal fileName As Object, Optional ByVal overwriteExisting As Object = Nothing)
            If _doc Is Nothing Then Return
            If IO.File.Exists(CStr(fileName)) AndAlso overwriteExisting IsNot Nothing AndAlso Not CBool(overwriteExisting) Then Throw New IO.IOException("The file exists: " & CStr(fileName))
            _doc.SaveAs(CStr(fileName))
        End Sub

        Public Sub Close()
            If _doc Is Nothing Then Return
            _doc.Close(WordApp.WdSaveOptions.wdDoNotSaveChanges)
            _doc = Nothing
            _text.Text = ""
        End Sub
    End Class

End Namespace
