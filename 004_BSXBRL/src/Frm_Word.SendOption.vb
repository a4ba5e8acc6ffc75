''' <summary>
''' The open calls Frm_Excel makes on the Word screen. SendOption1 is copied from Frm_Word.2.vb and
''' sendoption is the opening part of its body there (without the document refresh, the bookmark save and the upload of an
''' exported sheet, whose members are still out of the build); this piece goes when Frm_Word.2.vb
''' comes in.
''' </summary>
Partial Public Class Frm_Word
    Public Sub SendOption1(ByVal OpenType As Integer)
        If OpenType = 0 Then
            _autoExpandEnabled = True
            _isDirty = False
        Else
            _autoExpandEnabled = False
            _isDirty = True
        End If
        General.gen_setWindowState(Me, FormWindowState.Normal)
    End Sub

    Public Sub sendoption(ByVal FilePath As String, ByVal DocId As Integer)
        Try
            _currentRowIndex = DocId
            If _autoExpandEnabled = True Then
                _currentFilePath = FilePath
                gen_OpenWordDocumentInDevEx(WordEditor, _currentFilePath)
                _richDocument = gen_CurDcPg(WordEditor)
            ElseIf _isDirty = True Then
                gen_OpenSpreadSheetInDevEx(SpreadsheetEditor, FilePath)
                gen_SetDock(SpreadsheetEditor, 5)
                gen_EnableWait(SpreadsheetEditor)
            End If
        Catch ex As Exception
            gen_Debug("Failed at - " & gen_GetMethodName(Me) & ex.Message)
        End Try
    End Sub
End Class
