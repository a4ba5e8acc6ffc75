''' <summary>
''' frm_NewTagging1.FocusNode, which Frm_NewSelectNode calls: the body of the same member in
''' FENTELOR/frm_NewTagging1.vb (a copy kept out of the build); it goes if that file comes in.
''' </summary>
Partial Public Class frm_NewTagging1
    Public Sub FocusNode(ByVal Id As Integer)
        Dim MapID As Integer = Id
        Dim QualNames As New ArrayList

        Try
            Dim r As Integer
            Do
                ' Climbs until the map yields a usable row index or MapID reaches the stop
                ' constant. Each unmapped ID is recorded, and the next ID comes from the
                ' matching row of the data table.
                r = CInt(Val(_rowIdTable(Val(MapID))))
                If Not (r = EnumLookup.GetInt(308820) And (MapID = EnumLookup.GetInt(308824)) = False) Then
                    Exit Do
                End If

                QualNames.Add(MapID)
                MapID = CInt(Val(_dataSet.Tables(EnumLookup.GetInt(308832)).Select(ManifestDataHolder.GetString2(46450) & MapID.ToString())(EnumLookup.GetInt(308836)).Item(ManifestDataHolder.GetString2(46484))))
            Loop

            Dim node As TreeGridNode
            If QualNames.Count > EnumLookup.GetInt(308840) Then
                AccountTree.GetNodeForRow(AccountTree.Rows(r)).Expand()

                ' Expands from the last recorded ID back to the first. Each Expand rebuilds
                ' _rowIdTable through the expansion handler, so the row index read on the next
                ' pass already reflects the rows the previous expansion inserted.
                For i As Integer = QualNames.Count - EnumLookup.GetInt(308844) To EnumLookup.GetInt(308852) Step EnumLookup.GetInt(308848)
                    r = CInt(Val(_rowIdTable(Val(QualNames(i)))))
                    AccountTree.GetNodeForRow(AccountTree.Rows(r)).Expand()
                Next
            End If

            ' Looked up again only after all expansions, because inserting rows above the
            ' target shifts its index.
            r = CInt(Val(_rowIdTable(Val(Id))))
            node = AccountTree.GetNodeForRow(AccountTree.Rows(r))
            AccountTree.CurrentCell = node.Cells(EnumLookup.GetInt(308856))
            node.Selected = EnumLookup.GetInt(308860) <> 0
            _tempNode = node
            AccountTree.FirstDisplayedScrollingRowIndex = r
        Catch ex As Exception
        End Try

    End Sub
End Class
