''' <summary>
''' Small shared helpers the forms name: the program folder, a value as text, a list view's
''' columns, this machine's and user's names, and a message box with a title.
''' </summary>
Public NotInheritable Class ClsUpdate
    Public Shared Function spath() As String
        Return Application.StartupPath
    End Function
End Class

Public NotInheritable Class CommonFun
    Public Shared Shadows Function toString(ByVal value As Object) As String
        Return CommonFunctions.CheckNullStr(value)
    End Function
End Class

Public NotInheritable Class ColumnCollectionAccess
    Public Shared Function GetColumns(ByVal lv As ListView) As ListView.ColumnHeaderCollection
        Return lv.Columns
    End Function
End Class

Public Module MachineInfo
    Public ReadOnly Property Computername As String
        Get
            Return Environment.MachineName
        End Get
    End Property
    Public ReadOnly Property CurUser As String
        Get
            Return Environment.UserName
        End Get
    End Property
    Public Function CustomMessageBox(ByVal text As String, Optional ByVal Title As String = "", Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Return MessageBox.Show(text, Title, buttons, icon)
    End Function
End Module
