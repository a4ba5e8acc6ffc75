''' <summary>Small shared pieces 004 names through the RemoteClass namespace.</summary>
Public Module Helper
    Public Enum ActionMode
        Save
    End Enum

    ''' <summary>The XBRL elements table of a loaded element set: its first table.</summary>
    Public Function GetxbrlElements(ByVal ds As DataSet) As DataTable
        Return ds.Tables(0)
    End Function

    Public Function MyMessageBox(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons) As DialogResult
        Return MessageBox.Show(text, caption, buttons)
    End Function
End Module
