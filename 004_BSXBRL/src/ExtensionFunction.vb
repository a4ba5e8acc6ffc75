''' <summary>
''' Helpers Frm_SelectNode calls once the user has picked a match.
''' </summary>
Public Module ExtensionFunction
    ''' <summary>Shows the tree's selected node and moves the focus to the tree; False when nothing is selected.</summary>
    Public Function SelectNode(ByVal trv As TreeView) As Boolean
        If trv.SelectedNode Is Nothing Then Return False
        trv.SelectedNode.EnsureVisible()
        trv.Focus()
        Return True
    End Function

    ''' <summary>Sends a key pressed elsewhere on the form back to the search box.</summary>
    Public Sub KeyEvent_PK(ByVal txt As Control)
        txt.Focus()
    End Sub
End Module
