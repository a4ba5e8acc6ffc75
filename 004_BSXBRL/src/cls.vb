''' <summary>
''' The document helpers frm_NotesControl names through cls and tf: its temp folder, value test,
''' and the protection and menu state of its document frame.
''' </summary>
Public Module cls
    Public NotInheritable Class SQLProcess
        ''' <summary>True when the value holds something: not Nothing, DBNull or blank text.</summary>
        Public Shared Function nvlBln(ByVal value As Object) As Boolean
            Return Not (value Is Nothing OrElse IsDBNull(value) OrElse Trim(CStr(value)) = "")
        End Function
        ''' <summary>Nothing holds the clipboard open here, so there is nothing to release.</summary>
        Public Shared Sub RelinqClipboard()
        End Sub
    End Class

    Public NotInheritable Class WebTemp
        ''' <summary>The user's scratch folder for notes documents (removed whole before each new document).</summary>
        Public Shared ReadOnly Property USERPATH As String
            Get
                Return IO.Path.Combine(IO.Path.GetTempPath(), "WebTemp", Environment.UserName)
            End Get
        End Property
    End Class

    Public NotInheritable Class WebControls
        Private Shared ReadOnly _protected As New HashSet(Of Object)
        Private Shared ReadOnly _menuHidden As New HashSet(Of Object)

        ''' <summary>True when the frame's document is shown in web (reading) view.</summary>
        Public Shared Function IsViewMode(ByVal frame As AxDSOFramer.AxFramerControl) As Boolean
            Dim doc As Word.Document = frame.ActiveDocument
            Return doc IsNot Nothing AndAlso doc.Application.ActiveWindow.ActivePane.View.Type = Word.WdViewType.wdWebView
        End Function
        Public Shared Sub ProtectDocument(ByVal frame As AxDSOFramer.AxFramerControl, ByVal protect As Boolean)
            If protect Then _protected.Add(frame) Else _protected.Remove(frame)
        End Sub
        Public Shared Function HideMode(ByVal frame As AxDSOFramer.AxFramerControl) As Boolean
            Return _menuHidden.Contains(frame)
        End Function
        Public Shared Sub HideMenu(ByVal frame As AxDSOFramer.AxFramerControl, ByVal hide As Boolean)
            If hide Then _menuHidden.Add(frame) Else _menuHidden.Remove(frame)
        End Sub
    End Class
End Module

Public Module tf
    ''' <summary>Fits the document view to its window: the stand-in document has no zoom, so its view stays as it is.</summary>
    Public Sub setViewport(ByVal doc As Word.Document)
    End Sub
End Module
