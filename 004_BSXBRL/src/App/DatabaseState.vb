Imports BSXBRL
Imports System.Data.Odbc

Namespace Global.App
Module DatabaseState
    ''' <summary>
    ''' These settings are read once, on first use of this module.
    ''' </summary>
    Public Counter As Integer = CInt(ManifestKeyHolder.GetInt(123404))
    Private odbcConnection As OdbcConnection
    ''' <summary>
    ''' Any nonzero value reads as True.
    ''' </summary>
    Private optionFlag As Boolean = CBool(ManifestKeyHolder.GetInt(123408))
    Private templateFolder As String = ManifestDataHolder.GetString2(166259) ' folder ที่จะเอา tplt ไปใส่
End Module
End Namespace
