''' <summary>
''' Collects computer names, either scanned from the network or typed in, lets the user check them,
''' and passes the checked names on. The caption of Btn_TestConnection selects the mode, and
''' SetSetting switches it to "&amp;Install". In install mode the checked names go to Cli_Install.
''' In any other mode the number of checked names is capped at MaxUsersAllowed, and the names are
''' written through CreateUserFile.
''' </summary>
Public Class frm_Database_Setup

    Sub SetSetting()
        Me.Text = "Client Installation"
        Btn_TestConnection.Text = "&Install"
    End Sub
    Private Sub frm_Database_Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If RemoteClass.XBRL.ProductType = RemoteClass.XBRL.PType.eBS Then
            Me.Text = "WEB-e-BS : Client Configuration"
        ElseIf RemoteClass.XBRL.ProductType = RemoteClass.XBRL.PType.eXBRL Then
            Me.Text = "WEB-e-XBRL : Client Configuration"
        ElseIf RemoteClass.XBRL.ProductType = RemoteClass.XBRL.PType.eBSXBRL Then
            Me.Text = "WEB-e-BS-XBRL : Client Configuration"
        End If
    End Sub

    Private Sub lvw_databases_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvw_databases.Click
        TT.Destroy()
    End Sub

    Private Sub lvw_databases_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvw_databases.ItemCheck
        If Btn_TestConnection.Text <> "&Install" Then
            ' CheckedItems does not yet count the item being toggled, hence the +1; with
            ' MaxUsersAllowed 5 and five already checked, 6 > 5 reverts a new check, while
            ' unchecks pass.
            If lvw_databases.CheckedItems.Count + 1 > RemoteClass.XBRL.MaxUsersAllowed Then
                If e.NewValue = CheckState.Checked Then
                    ShowToolTip(lvw_databases, TT, "Invalid Selection", "You have purchased only " & RemoteClass.XBRL.MaxUsersAllowed & " users license.", CBalloonToolTip.ttIconType.TTIconError, CBalloonToolTip.ttStyleEnum.TTBalloon, True)
                    e.NewValue = CheckState.Unchecked
                End If
            End If
        End If
    End Sub

    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Close.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim index As Integer = 0
        ' The match ignores case, and a duplicate exits early; otherwise the loop leaves index
        ' equal to Items.Count, which is exactly the new item's index (3 items leave index 3).
        For index = 0 To lvw_databases.Items.Count - 1 Step 1
            If lvw_databases.Items.Item(index).Text.ToUpper = txt_ComputerName.Text.ToUpper.Trim Then Exit Sub
        Next
        lvw_databases.Items.Add(txt_ComputerName.Text.Trim.ToUpper)
        lvw_databases.Items.Item(index).Checked = True
    End Sub


    Private Sub lvw_databases_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvw_databases.SelectedIndexChanged
    End Sub

    Private Sub btn_FillComputer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FillComputer.Click
        If Btn_TestConnection.Text <> "&Install" Then
            FillAllNetworkComputers(lvw_databases)
            ' This runs after the refill, so it acts on the freshly listed computers.
            CheckPreviousUserList(lvw_databases)
        Else
            FillAllNetworkComputers(lvw_databases)

        End If
    End Sub

    Private Sub Btn_TestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_TestConnection.Click
        Dim XMLStr As String = ""
        Dim index As Integer = 0
        If Btn_TestConnection.Text = "&Install" Then
            Dim AL As New ArrayList
            ' The checked names are copied into AL before the form closes.
            For index = 0 To lvw_databases.CheckedItems.Count - 1 Step 1
                AL.Add(lvw_databases.CheckedItems.Item(index).Text)
            Next
            Me.Close()
            Cli_Install(AL)
            Exit Sub
        End If
        For index = 0 To lvw_databases.CheckedItems.Count - 1 Step 1
            ' Each checked name becomes one line; checked A and B give "<uln>A</uln>" then
            ' "<uln>B</uln>", each ending in CR LF.
            XMLStr = XMLStr & "<uln>" & lvw_databases.CheckedItems.Item(index).Text & "</uln>" & vbCrLf
        Next
        CreateUserFile(XMLStr)
        Me.Close()
    End Sub

End Class
