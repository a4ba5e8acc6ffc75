''' <summary>
''' Closing helpers the forms call bare: a form, its MDI children, a wait dialog, a stream
''' writer, a connection.
''' </summary>
Public Module FormClosing
    Public Sub CloseForm(ByVal frm As Form)
        frm.Close()
    End Sub
    Public Sub CloseForm_Unload(ByVal frm As Form)
        frm.Close()
    End Sub
    Public Sub closefun(ByVal frm As Form)
        frm.Close()
    End Sub
    ''' <summary>Closes every MDI child of the main window.</summary>
    Public Sub CloseAllChildForm(ByVal parent As Form)
        For Each child As Form In parent.MdiChildren
            child.Close()
        Next
    End Sub
    ''' <summary>Closes a wait dialog that is open; one never opened or already gone is left alone.</summary>
    Public Sub closeModal(ByVal frm As Form)
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then frm.Close()
    End Sub
    Public Sub CloseWaitForm(ByVal frm As Form)
        closeModal(frm)
    End Sub
    Public Sub CloseStreamWriter(ByVal sw As IO.StreamWriter)
        If sw IsNot Nothing Then sw.Close()
    End Sub
    Public Sub CloseConnection(ByVal conn As OleDbConnection)
        If conn IsNot Nothing Then conn.Close()
    End Sub
    ''' <summary>Closes the connection when there is one; its work is already committed statement by statement.</summary>
    Public Sub closeWithCommit(ByVal conn As OleDbConnection)
        CloseConnection(conn)
    End Sub
End Module
