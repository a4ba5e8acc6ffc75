Imports System.Windows.Forms

''' <summary>
''' Closes the message boxes and dialogs the forms open while a test drives them, so a modal loop
''' returns; the closed windows' captions are kept for the test to read.
''' </summary>
Public NotInheritable Class DialogCloser
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 200}
    Private ReadOnly _keep As Form()
    Public ReadOnly Closed As New List(Of String)

    ''' <summary>Every window opened after this point, other than the given ones, is closed.</summary>
    Public Sub New(ParamArray keep As Form())
        _keep = keep
        AddHandler _timer.Tick, AddressOf CloseOthers
        _timer.Start()
    End Sub

    Private Sub CloseOthers(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Array.IndexOf(_keep, f) < 0 AndAlso f.Modal Then
                Closed.Add(f.Text)
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
