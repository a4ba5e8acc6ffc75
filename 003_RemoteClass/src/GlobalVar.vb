''' <summary>
''' Shared state for the whole program: an error message, a file-system helper, company data,
''' connection settings and a user list.
''' </summary>
Module GlobalVar
    Public errorMessage As String = ""
    Public fso As Scripting.FileSystemObject = New Scripting.FileSystemObject()
    Public DS_Comp As DataSet
    Public res_CompName As String = ""
    ''' <summary>
    ''' The database path is built once, from the application's startup folder, when the module is
    ''' first used.
    ''' </summary>
    Public ConnSTR As String = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=PLACEHOLDER_PASSWORD;Data Source=" & Application.StartupPath & "\Database"
    Public ht_Con As Collections.Hashtable = New Collections.Hashtable
    Public NewConnstring As String = ""
    Public ar_Users As ArrayList
    Public _DefTaxonomy As Integer = 0
End Module
