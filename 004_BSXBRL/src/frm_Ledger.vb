' Shows a pick list built from rows of the mstrTBSCHLDR table whose BSIDlink matches a chosen
' attribute. When a row is picked, its clbalance is written as an integer to App.AppSettings.Zoom
' and the form closes. The caller must call SendOption before showing the form, because Activated,
' the text box's Enter handler and fillgrid all read the fields it sets. Every change to the text
' box reruns fillgrid with CollCN.cn of the typed text, and the key and mouse handlers move
' between the box and the list or finish the pick.
Imports WebControlCS
Public Class Frm_Ledger
    ''' <summary>
    ''' DS and TITEM drive fillgrid, mNATR1 and mNATR2 are the two candidate BSIDlink values, and
    ''' AW, AX and AY are the width and screen position applied on Activated.
    ''' </summary>
    Dim DS As DataSet, TITEM As Integer, mNATR1 As String, mNATR2 As String, AW As Integer, AX As Integer, AY As Integer
    Dim NEditKeydata As String = ""
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Key code 27 is Escape. Focus is handed back to the text box after every key, including the
    ''' Escape that closes the form.
    ''' </summary>
    Private Sub Frm_Ledger_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = 27 Then
            Me.Close()
        End If
        Dim tst As Boolean = txt_ledger.Focus()
    End Sub
    ''' <summary>
    ''' Only stores the arguments; nothing is drawn or filled until the form is activated and the
    ''' text box is entered.
    ''' </summary>
    Public Sub SendOption(ByVal dss As DataSet, ByVal grdfill As Integer, natr1 As String, natr2 As String, w As Integer, xx As Integer, yy As Integer, Optional keydata As String = "")
        'check keydata for insert mode or edit mode
        NEditKeydata = keydata
        DS = dss
        TITEM = grdfill
        mNATR1 = natr1
        mNATR2 = natr2
        AW = w
        AX = xx
        AY = yy
    End Sub
    Private Sub fillgrid(Optional ByVal fillby As String = "")
        Me.lst_ledger.Items.Clear()
        Dim itemx As ListViewItem

        Dim CNattr As String = ""
        ' A grdfill of 1 filters on natr1; any other value, including 0, falls back to natr2.
        If TITEM = 1 Then
            CNattr = mNATR1
        Else
            CNattr = mNATR2
        End If
        ' With no filter, each trial=0 row is listed in cslink order, with no de-duplication.
        If CollCN.cn(fillby) = "" Then
            For Each drow As DataRow In DS.Tables(mstrTBSCHLDR).Select("BSIDlink='" & CNattr & "' and trial=0", "cslink")
                itemx = New ListViewItem(Convert.ToString(drow("cslink")))
                Dim CSLink As ListViewItem.ListViewSubItem = itemx.SubItems.Add(Convert.ToString(drow("gllink")))

                itemx.Tag = CDbl(Convert.ToString(drow("clbalance")))
                ' A row is listed only when no row in the table has a cslink equal to its
                ' clbalance. For example, a clbalance of 12 is dropped if any row has cslink 12.
                If DS.Tables(mstrTBSCHLDR).Select("cslink=" & CStr(itemx.Tag)).Length = 0 Then
                    Dim jh As ListViewItem = Me.lst_ledger.Items.Add(itemx)
                End If


            Next
        Else
            ' NList holds each clbalance value already tried. A value is added before the cslink
            ' check, so a later row with the same balance is skipped even if the first one was
            ' rejected.
            Dim NList As ArrayList = New ArrayList
            For Each drow As DataRow In DS.Tables(mstrTBSCHLDR).Select("BSIDlink='" & CNattr & "' and bsclass='" & Convert.ToString(fillby) & "' and trial=0", "cslink")
                itemx = New ListViewItem(Convert.ToString(drow("cslink")))
                itemx.Tag = CDbl(Convert.ToString(drow("clbalance")))
                Dim CSLink As ListViewItem.ListViewSubItem = itemx.SubItems.Add(Convert.ToString(drow("gllink")))
                If Not NList.Contains(itemx.Tag) Then
                    Dim TestIn As Integer = NList.Add(itemx.Tag)
                    If DS.Tables(mstrTBSCHLDR).Select("cslink=" & CStr(itemx.Tag)).Length = 0 Then
                        Dim jh As ListViewItem = Me.lst_ledger.Items.Add(itemx)
                    End If
                End If
            Next
            ' This pass adds zero-balance rows of the class regardless of trial. The next pass
            ' adds non-zero ones, so after the trial=0 rows, zero balances come before the rest.
            For Each drow As DataRow In DS.Tables(mstrTBSCHLDR).Select("BSIDlink='" & CNattr & "' and clbalance=0 and bsclass='" & Convert.ToString(fillby) & "'", "cslink")
                itemx = New ListViewItem(Convert.ToString(drow("cslink")))
                itemx.Tag = CDbl(Convert.ToString(drow("clbalance")))
                Dim CSLink As ListViewItem.ListViewSubItem = itemx.SubItems.Add(Convert.ToString(drow("gllink")))
                ' skip items that are already listed
                If Not NList.Contains(itemx.Tag) Then
                    Dim TestIn As Integer = NList.Add(itemx.Tag)
                    If DS.Tables(mstrTBSCHLDR).Select("cslink=" & CStr(itemx.Tag)).Length = 0 Then
                        Dim jh As ListViewItem = Me.lst_ledger.Items.Add(itemx)
                    End If
                End If
            Next
            For Each drow As DataRow In DS.Tables(mstrTBSCHLDR).Select("BSIDlink='" & CNattr & "' and clbalance<>0 and bsclass='" & Convert.ToString(fillby) & "'", "cslink")
                itemx = New ListViewItem(Convert.ToString(drow("cslink")))
                itemx.Tag = CDbl(Convert.ToString(drow("clbalance")))
                Dim CSLink As ListViewItem.ListViewSubItem = itemx.SubItems.Add(Convert.ToString(drow("gllink")))
                ' skip items that are already listed
                If Not NList.Contains(itemx.Tag) Then
                    Dim TestIn As Integer = NList.Add(itemx.Tag)
                    If DS.Tables(mstrTBSCHLDR).Select("cslink=" & CStr(itemx.Tag)).Length = 0 Then
                        Dim jh As ListViewItem = Me.lst_ledger.Items.Add(itemx)
                    End If
                End If
            Next

        End If
        ' Preselecting the first row gives the list a current item when focus moves to it.
        If lst_ledger.Items.Count > 0 Then
            lst_ledger.Items(0).Selected = True
        End If
        Call UtilHelper.SetLVRowColors(lst_ledger)
    End Sub

    Private Sub txt_ledger_Enter(sender As Object, e As EventArgs) Handles txt_ledger.Enter
        txt_ledger.Text = Trim(NEditKeydata)
        ' 255 is past the end of any short entry, so the caret lands after the text.
        txt_ledger.SelectionStart = 255
        fillgrid(CollCN.cn(txt_ledger.Text))
    End Sub

    Private Sub txt_ledger_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ledger.KeyDown
        ' Key code 40 is the Down arrow. It moves into the list only when the list has rows;
        ' otherwise the key is left to the text box.
        If e.KeyCode = 40 Then
            If lst_ledger.Items.Count > 0 Then
                lst_ledger.Items(0).Selected = True
                Dim set_focus As Boolean = lst_ledger.Focus()
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
            Exit Sub
        ElseIf e.KeyCode = Keys.F4 Then
            If lst_ledger.Items.Count > 0 Then
                ' F4 from the box takes the first row, not a chosen one. The Double tag goes
                ' through text and CInt, which rounds half to even: 12.5 gives 12 and 13.5 gives
                ' 14.
                App.AppSettings.Zoom = CInt(Convert.ToString(lst_ledger.Items(0).Tag))
                Me.Close()

            End If
        End If

    End Sub

    Private Sub txt_ledger_TextChanged(sender As Object, e As EventArgs) Handles txt_ledger.TextChanged
        fillgrid(CollCN.cn(txt_ledger.Text))
    End Sub

    Private Sub lst_ledger_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_ledger.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Exit Sub
        ElseIf e.KeyCode = Keys.F4 Then
            ' Uses the list's current selection instead of the first row, with the same
            ' conversion.
            App.AppSettings.Zoom = CInt(Convert.ToString(lst_ledger.SelectedItems(0).Tag))
            Me.Close()
        End If
    End Sub

    Private Sub lst_ledger_MouseClick(sender As Object, e As MouseEventArgs) Handles lst_ledger.MouseClick
        App.AppSettings.Zoom = CInt(Convert.ToString(lst_ledger.SelectedItems(0).Tag))
        Me.Close()
    End Sub

    Private Sub Frm_Ledger_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Location = New Point(AX, AY)
        Me.Size = New Size(AW, Me.Height)
        ' Column 0 is kept 2 pixels narrower than the form; for example, AW 300 gives a column
        ' width of 298.
        lst_ledger.Columns(0).Width = AW - 2
    End Sub
End Class
