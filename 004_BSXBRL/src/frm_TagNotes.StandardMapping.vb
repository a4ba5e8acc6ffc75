' Styles and inspects tree-grid rows for the note-tagging form, and translates statement titles
' between a document's own wording and a set of standard titles. MapTagToStandard and
' MapStandardToTag are mirror tables, and each returns an empty string when nothing matches. The
' lookups read rows from the shared DataSet ds by table index, filtering on quoted ids, so ds must
' be loaded before any of them runs. FindTagOnAncestors ties these together by climbing the tree
' until a row's title maps to a standard title or a stripped tag is found in a table.
Option Explicit On
Option Infer Off

Imports ADG = AdvancedDataGridView

Partial Public Class frm_TagNotes
    Inherits Form

    ''' <summary>
    ''' Every lookup below reads this DataSet by table position, so it must be assigned before any
    ''' of them is called.
    ''' </summary>
    Public ds As DataSet

    ''' <summary>
    ''' Resets columns 3 and 4 to black regular 11-point text, which undoes the red that
    ''' SetModifiedFont applies. Each call builds new Font objects.
    ''' </summary>
    Sub SetRegularFont(ByVal node As ADG.TreeGridNode)

        node.Cells(3).Style.ForeColor = Color.Black
        node.Cells(3).Style.Font = New Font("Arial Unicode MS", 11, FontStyle.Regular)
        node.Cells(4).Style.ForeColor = Color.Black
        node.Cells(4).Style.Font = New Font("Arial Unicode MS", 11, FontStyle.Regular)

    End Sub
    Sub SetRegularFontSpecific(ByVal node As ADG.TreeGridNode, ByVal i As Integer)

        node.Cells(i).Style.ForeColor = Color.Black
        node.Cells(i).Style.Font = New Font("Arial Unicode MS", 11, FontStyle.Regular)

    End Sub
    ''' <summary>
    ''' Uses the same font as the regular style but red, so a modified cell differs from a plain one
    ''' only by colour.
    ''' </summary>
    Sub SetModifiedFont(ByVal node As ADG.TreeGridNode, ByVal i As Integer)

        node.Cells(i).Style.ForeColor = Color.Red
        node.Cells(i).Style.Font = New Font("Arial Unicode MS", 11, FontStyle.Regular)

    End Sub

    ''' <summary>
    ''' Searches depth-first and returns True at the first leaf whose column 8 is not empty. Branch
    ''' rows are only recursed into, and a node with no children gives False.
    ''' </summary>
    Private Function HasMatchingLeafNode(ByVal e As ADG.TreeGridNode) As Boolean

        For Each itm As ADG.TreeGridNode In e.Nodes

            If itm.HasChildren = False Then
                If itm.Cells(8).Value <> "" Then Return True
            Else
                If HasMatchingLeafNode(itm) Then Return True
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Both sides are trimmed and then compared as exact text. For example, "Condensed Consolidated
    ''' Statements of Income" becomes "Consolidated Statements of Income/Loss". Several inputs
    ''' collapse to the same standard title. An empty result means no match, and FindTagOnAncestors
    ''' relies on that.
    ''' </summary>
    Private Function MapTagToStandard(ByVal _Short As String) As String

        Dim _tmp As String
        _tmp = Trim(_Short)

        If _tmp = Trim("220000 - Disclosure - Document and Entity Information Document and Entity Information") Then
            Return Trim("220000 - Disclosure - Document and Entity Information")
        ElseIf _tmp = Trim("Condensed Consolidated Balance Sheets") Then
            Return Trim("Condensed Consolidated Statement of Financial Position")
        ElseIf _tmp = Trim("Consolidated Statements of Comprehensive Loss Statement of Earnings") Then
            Return Trim("Consolidated Statements of Comprehensive Income")
        ElseIf _tmp = Trim(" Consolidated Statements of Comprehensive Earnings (Loss) Statement of Earnings") Then
            Return Trim("Consolidated Statement of Comprehensive Earnings/Loss")
        ElseIf _tmp = Trim("Condensed Consolidated Statements of Operations") Then
            Return Trim("Consolidated Statements of Income/Loss")
        ElseIf _tmp = Trim("Condensed Consolidated Statements of Income") Then
            Return Trim("Consolidated Statements of Income/Loss")
        ElseIf _tmp = Trim("Consolidated Statements of Cash Flows") Then
            Return Trim("Consolidated Statements of Cash Flows")
        ElseIf _tmp = Trim("Condensed Consolidated Statements of Cash Flows") Then
            Return Trim("Consolidated Statements of Cash Flows")
        ElseIf _tmp = Trim("Consolidated Statements of Stockholders' Equity") Then
            Return Trim("Consolidated Statements of Equity")
        ElseIf _tmp = Trim("Consolidated Statement of Partners Capital") Then
            Return Trim("Consolidated Statements of Equity")
        ElseIf _tmp = Trim("Consolidated Statements of Shareholders' Equity (Unaudited)") Then
            Return Trim("Consolidated Statements of Equity")
        ElseIf _tmp = Trim("Condensed Consolidated Statements of Stockholders' Equity") Then
            Return Trim("Consolidated Statements of Equity")
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(452355)) Then
            Return Trim(ManifestDataHolder.GetString2(452392))
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(452413)) Then
            Return Trim(ManifestDataHolder.GetString2(452504))
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(452579)) Then
            Return Trim(ManifestDataHolder.GetString2(450849))
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(452628)) Then
            Return Trim(ManifestDataHolder.GetString2(450728))
        Else
            Return ""
        End If

    End Function
    Private Function ReadNoteValue(ByVal id As Integer) As String

        ' Takes the first row of table 39 whose numeric id matches. If no row matches, indexing
        ' with (0) raises, because nothing here catches it.
        Dim ro As String = CStr(ds.Tables(39).Select("id = " & id.ToString)(0)("role_category"))

        Return ro

    End Function
    Private Function ReadNoteKey(ByVal id As Integer) As String

        ' This is a two-step lookup. role_category from table 57 becomes a single-quoted id in
        ' table 91, and its label is returned. Quotes are doubled because DataTable.Select filters
        ' delimit strings with single quotes.
        Dim ro As String = CStr(ds.Tables(57).Select("id = " & id.ToString)(0)("role_category"))
        Dim lo As String = CStr(ds.Tables(91).Select("id = '" & Replace(ro, "'", "''") & "'")(0)("label"))

        Return lo

    End Function
    Private Function LookupNoteValue(ByVal id As String) As String

        ' Unlike the Read functions, any failure here, such as no matching row, is swallowed and
        ' gives an empty string.
        Try
            Dim ro As String = CStr(ds.Tables(57).Select("id = '" & Replace(id, "'", "''") & "'")(0)("default_label"))
            Return ro
        Catch ex As Exception
            Return ""
        End Try

    End Function
    Private Function LookupNormalizedNote(ByVal _ID As String) As String

        Try
            ' Matches on nref_id rather than id, and cleans and trims the label before returning
            ' it.
            Dim _Lo2 As String = Trim(Trim(Clean(ds.Tables(97).Select("nref_id = '" & Replace(_ID, "'", "''") & "'")(0)("default_label"))))
            Return _Lo2
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns True when the node's own column 6 or 7 has text after Clean and Trim, when the node
    ''' is a leaf, or when any descendant has such text. For example, a branch whose whole subtree
    ''' is blank in columns 6 and 7 gives False. Leaf children are checked but not recursed into.
    ''' </summary>
    Private Function HasEmptyTagCell(ByVal e As ADG.TreeGridNode) As Boolean

        If Trim(Clean(e.Cells(6).Value)) <> "" Or Trim(Clean(e.Cells(7).Value)) <> "" Then Return True
        If e.HasChildren = False Then Return True

        For Each itm As ADG.TreeGridNode In e.Nodes
            If itm.HasChildren = False Then
                If Trim(Clean(itm.Cells(6).Value)) <> "" Or Trim(Clean(itm.Cells(7).Value)) <> "" Then Return True
            Else
                If Trim(Clean(itm.Cells(6).Value)) <> "" Or Trim(Clean(itm.Cells(7).Value)) <> "" Then Return True
                If HasEmptyTagCell(itm) Then Return True
            End If
        Next

        Return False

    End Function
    ''' <summary>
    ''' Works as the reverse of MapTagToStandard, and the first matching branch decides. So
    ''' "Consolidated Statements of Equity" yields "Consolidated Statements of Stockholders'
    ''' Equity", and "Consolidated Statements of Income/Loss" yields "Condensed Consolidated
    ''' Statements of Operations".
    ''' </summary>
    Private Function MapStandardToTag(ByVal _Short As String) As String

        Dim _tmp As String
        _tmp = Trim(_Short)

        If _tmp = Trim("220000 - Disclosure - Document and Entity Information") Then
            Return Trim("220000 - Disclosure - Document and Entity Information Document and Entity Information")
        ElseIf _tmp = Trim("Condensed Consolidated Statement of Financial Position") Then
            Return Trim("Condensed Consolidated Balance Sheets")
        ElseIf _tmp = Trim("Consolidated Statements of Comprehensive Income") Then
            Return Trim(ManifestDataHolder.GetString2(452698))
        ElseIf _tmp = Trim("Consolidated Statement of Comprehensive Earnings/Loss") Then
            Return Trim(ManifestDataHolder.GetString2(452737))
        ElseIf _tmp = Trim("Consolidated Statements of Income/Loss") Then
            Return Trim("Condensed Consolidated Statements of Operations")
        ElseIf _tmp = Trim("Consolidated Statements of Income/Loss") Then
            Return Trim("Condensed Consolidated Statements of Income")
        ElseIf _tmp = Trim("Consolidated Statements of Cash Flows") Then
            Return Trim("Consolidated Statements of Cash Flows")
        ElseIf _tmp = Trim("Consolidated Statements of Cash Flows") Then
            Return Trim("Condensed Consolidated Statements of Cash Flows")
        ElseIf _tmp = Trim("Consolidated Statements of Equity") Then
            Return Trim("Consolidated Statements of Stockholders' Equity")
        ElseIf _tmp = Trim("Consolidated Statements of Equity") Then
            Return Trim("Consolidated Statement of Partners Capital")
        ElseIf _tmp = Trim("Consolidated Statements of Equity") Then
            Return Trim("Consolidated Statements of Shareholders' Equity (Unaudited)")
        ElseIf _tmp = Trim("Consolidated Statements of Equity") Then
            Return Trim("Condensed Consolidated Statements of Stockholders' Equity")
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(452392)) Then
            Return Trim(ManifestDataHolder.GetString2(452355))
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(452504)) Then
            Return Trim(ManifestDataHolder.GetString2(452413))
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(450849)) Then
            Return Trim(ManifestDataHolder.GetString2(450888))
        ElseIf _tmp = Trim(ManifestDataHolder.GetString2(450728)) Then
            Return Trim(ManifestDataHolder.GetString2(450888))
        Else
            Return ""
        End If

    End Function
    Private Function GetNonEmptyCellText(ByVal e As ADG.TreeGridNode) As String

        ' Appends the suffix from ManifestDataHolder.GetString2(297260) to the cell text. The
        ' combined tag is returned only if the selected table has a row with that id; otherwise
        ' the result is an empty string.
        Dim _tag As String = CStr(e.Cells(EnumLookup.GetInt(335436)).Value) & ManifestDataHolder.GetString2(297260)

        If ds.Tables(EnumLookup.GetInt(335440)).Select("id = '" & Replace(_tag, "'", "''") & "'").Length > 0 Then
            Return _tag
        Else
            Return ""
        End If

    End Function
    Private Function FindTagOnAncestors(ByVal e As ADG.TreeGridNode) As String

        ' Each pass examines one row and then moves to its parent. The climb ends on a mapped
        ' title, a tag found in the table, or the stop marker checked below.
        Dim _tag As String = ""

        Do
            _tag = CStr(e.Cells(EnumLookup.GetInt(335448)).Value)
            ' A title that maps to a standard one is returned as the mapped standard title, not as
            ' the raw cell text.
            If Trim(MapTagToStandard(_tag)) <> "" Then Return MapTagToStandard(_tag)

            ' When the row's Tag entry equals this constant, the climb stops and an empty string
            ' is returned.
            If CDbl(CStr(e.Tag(EnumLookup.GetInt(335464)))) = EnumLookup.GetConstant(335468) Then Exit Do

            ' Every occurrence of the suffix is stripped before the lookup. A stripped tag found
            ' in the table is returned unmapped; otherwise the search continues on the parent.
            If _tag.Contains(ManifestDataHolder.GetString2(297260)) Then
                _tag = Replace(_tag, ManifestDataHolder.GetString2(297260), "")
                If ds.Tables(EnumLookup.GetInt(335476)).Select("id = '" & Replace(_tag, "'", "''") & "'").Length > 0 Then Return _tag
                e = e.Parent
            Else
                e = e.Parent
            End If
        Loop

        Return ""

    End Function
End Class
