Namespace Global.App
    Public NotInheritable Class ContextMenuShower
        ''' <summary>
        ''' x and y are client coordinates of control, converted with CInt, so 10.6 rounds to 11.
        ''' </summary>
        Public Shared Sub Show(menu, control, x, y)
            menu.Show(control, New Point(CInt(x), CInt(y)))
        End Sub
        ''' <summary>
        ''' Shows the menu at position in screen coordinates, with no control to anchor it.
        ''' </summary>
        Public Shared Sub ShowAt(menu, position)
            menu.Show(position)
        End Sub
        ''' <summary>
        ''' ShowMenu and ShowContextMenu pass their arguments to Show unchanged.
        ''' </summary>
        Public Shared Sub ShowMenu(menu, control, x, y)
            Show(menu, control, x, y)
        End Sub
        Public Shared Sub ShowContextMenu(menu, control, x, y)
            Show(menu, control, x, y)
        End Sub
    End Class
End Namespace
