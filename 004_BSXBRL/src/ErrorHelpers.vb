''' <summary>Error text and error-list helpers.</summary>
Public Module ErrorHelpers
    Public Function FillExceptionMessage(ByVal ex As Exception) As String
        Return ex.Message
    End Function

    Public Sub debug_print(ByVal message As String, ByVal level As Integer, ByVal maxLevel As Integer)
        ' Writes only when level is at most maxLevel: level 2 with maxLevel 1 is skipped.
        ' Debug.WriteLine itself outputs only in debug builds.
        If level <= maxLevel Then Debug.WriteLine(message)
    End Sub
End Module

Public NotInheritable Class ExceptionInfo
    Public Shared Function GetStackTrace(ByVal ex As Exception) As String
        Return ex.StackTrace
    End Function
    Public Shared Function GetInner(ByVal ex As Exception) As Exception
        Return ex.InnerException
    End Function
End Class

''' <summary>Collects error lines; err_handle shows them together and empties the list.</summary>
Public NotInheritable Class err_bsxbrl
    ''' <summary>
    ''' Shared, so errors from any form gather in this one list until err_handle runs.
    ''' </summary>
    Public Shared ErrorListVB As New List(Of String)

    Public Shared Sub err_handle()
        ' An empty list shows no box; the list is cleared after the box, so each error is reported
        ' once.
        If ErrorListVB.Count = 0 Then Return
        MessageBox.Show(String.Join(Environment.NewLine, ErrorListVB), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ErrorListVB.Clear()
    End Sub
End Class
