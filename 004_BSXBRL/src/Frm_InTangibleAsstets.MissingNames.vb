' The names this form uses by bare name and that the source does not hold, written from this form's calls.
' Table and column names are their own names; the SQL pieces, the named patterns and the database
' password are not part of the source and stay empty ("" or 0).
Imports System.Text.RegularExpressions

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    Private Const DETAILS_TABLE As String = "DETAILS_TABLE", DeTail_Table As String = "DeTail_Table"
    Private Const TAXONOMY_TABLE As String = "TAXONOMY_TABLE", REF_DETAILS As String = "REF_DETAILS"
    Private Const COL_Details_TEMPLATE_ROW As String = "TEMPLATE_ROW", COL_Details_TEMPLATE_FIELD_ROW As String = "TEMPLATE_FIELD_ROW"
    Private Const COL_Details_TEMPLATE_FIELD As String = "TEMPLATE_FIELD", COL_Details_TEMPLATE_GROUP As String = "TEMPLATE_GROUP"
    Private Const COL_Details_ROLE_MULTIPLIER As String = "ROLE_MULTIPLIER", COL_Details_FromColumn As String = "FromColumn"
    Private Const COL_TAXONOMY_path As String = "path", COL_TAXONOMY_ELEMENTNAME As String = "ELEMENTNAME"
    Private Const SELECT_ALL_FROM_DETAIL As String = "", SELECT_ALL_FROM_DETAIL_REF As String = "", INSERT_INTO_DETAILS As String = ""
    Private Const INSERT_INTO_DETAILS_REF As String = "", UPDATE_DETAILS_REF As String = "", DELETE_FROM_DETAILS As String = ""
    Private Const AND_TEMPLET_ID As String = "", AND_TEMPLET_ROW As String = "", Template_Row As String = "", Template_RowEnd As String = ""
    Private Const Template_FieldName As String = "", Template_End As String = "", ROW_FILTER_END As String = "", odbcDSN As String = ""
    Private Const CLIENT_VAL As String = "", TYPE_INTANGIBLE As String = "", INDEX_SUBTRACTION As String = "", SlashAddOn As String = ""
    Private Const Folder_Templet_ID As Integer = 0, SQL_SUCCESS As Integer = 0
    Private Const INDEX_INTANGIBLE_AssetR As Integer = 0, INDEX_INTANGIBLE_AssetsR As Integer = 0
    Private Const CharMultilineAlphabetic As String = "", GLB_Formername_Ref As String = "GLB_Formername_Ref"

    Private NotInheritable Class ModuleGeneral
        Public Shared Function GetMDBPassword() As Integer
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' Groups a single Shared helper, so callers use ClsInformationMsg.ShowMsg without creating an
    ''' instance.
    ''' </summary>
    Private NotInheritable Class ClsInformationMsg
        Public Shared Function ShowMsg(ByVal text As String) As DialogResult
            ' Shows an information box with only an OK button, titled with
            ' Application.ProductName. SaveAssets passes both the remote ConnectionStatus text and
            ' caught exception messages through here.
            Return MessageBox.Show(text, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Function
    End Class

    ''' <summary>Makes the commands this form sends to the server.</summary>
    Private NotInheritable Class objcl
        ''' <summary>
        ''' Each call builds a new OleDbCommand, so no command is shared between callers.
        ''' FinilizeComd is the matching step that disposes it.
        ''' </summary>
        Public Shared Function NewComd() As OleDbCommand
            Return New OleDbCommand()
        End Function
    End Class

    ''' <summary>
    ''' The name argument is never read, so every name gives the same pattern. A new Regex is built
    ''' on each call.
    ''' </summary>
    Private Function Regex_ByName(ByVal name As String) As Regex
        Return New Regex("")
    End Function

    ''' <summary>
    ''' Disposes the command passed in, so it cannot be run again afterwards. A Nothing argument
    ''' throws NullReferenceException.
    ''' </summary>
    Private Sub FinilizeComd(ByVal command As OleDbCommand)
        command.Dispose()
    End Sub

    Private Sub DefineParameterType(ByVal parameter As OleDbParameter, ByVal type As OleDbType)
        ' Only OleDbType is set, so every other property of the parameter stays as it was.
        parameter.OleDbType = type
    End Sub

    ''' <summary>
    ''' Returns the same command object it receives, unchanged, so a call can be used inline
    ''' wherever a command is expected.
    ''' </summary>
    Private Function cmd(ByVal command As OleDbCommand) As OleDbCommand
        Return command
    End Function
End Class
