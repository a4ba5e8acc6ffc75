''' <summary>
''' Helpers for forms and their controls that several forms share.
''' </summary>
Public Module FormHelpers

    Public Sub CenterForm(ByVal frm As Form)
        Dim area As Rectangle = Screen.FromControl(frm).WorkingArea
        frm.Location = New Point(area.Left + (area.Width - frm.Width) \ 2, area.Top + (area.Height - frm.Height) \ 2)
    End Sub

    ''' <summary>True while the wait form exists and is not yet disposed.</summary>
    Public Function CheckWaitForm(ByVal frm As Form) As Boolean
        Return frm IsNot Nothing AndAlso Not frm.IsDisposed
    End Function

    ''' <summary>True when the form was never made or has been closed (disposed).</summary>
    Public Function CheckFormCls(ByVal frm As Form) As Boolean
        Return frm Is Nothing OrElse frm.IsDisposed
    End Function

    ''' <summary>True when the form was never made or has been closed, so a new one may be built.</summary>
    Public Function checkFrmClose(ByVal frm As Form) As Boolean
        Return CheckFormCls(frm)
    End Function

    ''' <summary>True when the date picker holds a date (its check box is ticked).</summary>
    Public Function CheckDate(ByVal picker As DateTimePicker) As Boolean
        Return picker.Checked
    End Function

    Public Function Check_NumericValue(ByVal value As Object) As Boolean
        Return IsNumeric(value)
    End Function

    ''' <summary>The text with every character outside ASCII left out.</summary>
    Public Function asciiString(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return New String(text.Where(Function(c) AscW(c) < 128).ToArray())
    End Function

    Public Function AsString(ByVal value As Object) As String
        Return StringConverter2.AsString(value)
    End Function

    ''' <summary>Shows or hides the scroll bars of the list.</summary>
    Public Sub ChangeScrollBarStatus(ByVal list As ListView, ByVal status As Boolean)
        list.Scrollable = status
    End Sub

    ''' <summary>Gives a web service proxy the system's web proxy and the time-out in milliseconds.</summary>
    Public Sub AssignProxyToServer(ByVal service As System.Web.Services.Protocols.HttpWebClientProtocol, ByVal timeout As Integer)
        service.Proxy = Net.WebRequest.DefaultWebProxy
        service.Timeout = timeout
    End Sub
End Module

''' <summary>Issue lists kept in a grid's combo column.</summary>
Public Module ComboHelpers
    ''' <summary>Adds the text as a new item of the combo column and hands it back.</summary>
    Public Function AddNewIssueItemInCombo(ByVal column As DataGridViewComboBoxColumn, ByVal text As String) As String
        column.Items.Add(text)
        Return text
    End Function
End Module
