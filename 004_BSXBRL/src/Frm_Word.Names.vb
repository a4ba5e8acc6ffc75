''' <summary>
''' Names Frm_Word.5, .9 and .11 read bare. The code shows no value for the column and field names:
''' each is its own name; the separator m5.m1 is a text the code does not show.
''' </summary>
Partial Public Class Frm_Word
    ''' <summary>A detail-table field, read by its FieldName.</summary>
    Private NotInheritable Class FieldRef
        Public ReadOnly FieldName As String
        Public Sub New(ByVal name As String)
            FieldName = name
        End Sub
    End Class
    Private ReadOnly colid As New FieldRef("colid")
    Private ReadOnly colNo As New FieldRef("colNo")
    Private ReadOnly ReportPartID As New FieldRef("ReportPartID")
    Private Const TypeColumnName As String = "TypeColumnName"
    Private Const DataMappingType As String = "DataMappingType"
    Private Const NormalName As String = "NormalName"
    Private Const contextCodeColumnIndex As String = "contextCodeColumnIndex"

    Private NotInheritable Class m5
        Public Const m1 As String = ""
    End Class

    ''' <summary>The taxonomy cell of the given name: each column goes by its own name.</summary>
    Private Function TaxonomyCellName(ByVal name As String) As String
        Return name
    End Function

    ''' <summary>The taxonomy rows that share a base reference (the Relationship cell), grouped by it.</summary>
    Private ReadOnly BaseRefGroups As New Hashtable

    Private Sub ToGroupOf_BaseRef_Fun(ByVal row As DataGridViewRow, ByVal name As Object)
        Dim baseRef As String = CStr(row.Cells(TaxonomyCellName("Relationship")).Value)
        If Trim(baseRef) = "" Then Return
        If BaseRefGroups(baseRef) Is Nothing Then BaseRefGroups(baseRef) = New ArrayList
        If Not CType(BaseRefGroups(baseRef), ArrayList).Contains(row) Then CType(BaseRefGroups(baseRef), ArrayList).Add(row)
    End Sub

    ''' <summary>Empties the document the Word editor holds when the form closes.</summary>
    Public Sub ClearWord()
        WordEditor.Text = ""
    End Sub
End Class
