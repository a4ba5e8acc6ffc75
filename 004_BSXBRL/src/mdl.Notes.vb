''' <summary>mdl.mdlPublic: the temporary folder the notes spreadsheet files go to, and the first choice of a combo (frm_TagNotes).</summary>
Partial Public Class mdl
    Partial Public Class mdlPublic
        ''' <summary>The program's TEMP folder, as other forms write it (StartupPath\TEMP).</summary>
        Public Shared ReadOnly TempDBFilePath As String = Application.StartupPath & "\TEMP"
        Public Shared Sub initialise_WebCombo(ByVal combo As ComboBox, ByVal index As Integer)
            If index < combo.Items.Count Then combo.SelectedIndex = index
        End Sub
        ''' <summary>Brings the spreadsheet's sheet at the given position (0 the first) to the front.</summary>
        Public Shared Sub ActivateClick(ByVal sheet As AxOWC11.AxSpreadsheet, ByVal index As Integer)
            sheet.Worksheets(index + 1).Activate()
        End Sub
    End Class
End Class
