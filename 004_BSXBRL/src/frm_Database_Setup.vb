' Lets the user choose a database server and stores the choice in Setup.xml next to the
' application. The combo box is filled by sendOption, with the saved server from fnLtsServers
' first and then names from a passed-in list. The test button writes the typed or selected name
' back to the same XML node and closes the form. The read path uses DeCrypt then URLDecode, and
' the write path uses UrlEncode then EnCrypt, so the two must stay in reverse order of each other.
Imports System.IO
Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports System.Data.Sql
Imports System.Xml
Imports Microsoft.Win32
Imports App

Public Class frm_Database_Setup

    Private Sub frm_Database_Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Reads the first Setup/ServerName/ListDatabaseServer node; a missing file, a missing node or
    ''' a decode error all return an empty string rather than throwing.
    ''' </summary>
    Private Function fnLtsServers() As String

        ClsLog.writeLogAction("Set Server: fnLtsServers")

        Dim FileServer As String

        FileServer = ""

        Try


            Dim Setupxdoc As System.Xml.XmlDocument

            Setupxdoc = New System.Xml.XmlDocument


            Setupxdoc.Load(AppPath & "\Setup.xml")


            FileServer = URLDecode(DeCrypt(Setupxdoc.SelectNodes("Setup/ServerName/ListDatabaseServer").Item(0).InnerText))

        Catch ex As Exception
            FileServer = ""
            ClsLog.writeLogAction("Created Database setup ")
        End Try

        ClsLog.writeLogAction("Return List: '" & FileServer & "'")

        Return FileServer

    End Function

    ''' <summary>
    ''' Only entries longer than 3 characters that split on ';' into two or more parts contribute
    ''' their first part, so "SRV1;x" adds "SRV1" and duplicates are skipped.
    ''' </summary>
    Sub sendOption(ByVal ar As ArrayList)

        Dim i As Integer

        Dim bolAdd As Integer
        Dim DSListSv As String

        DSListSv = fnLtsServers()

        If URLDecode(DSListSv) <> "" Then
            bolAdd = Cmb_ServerName.Items.Add(URLDecode(DSListSv))
        End If

        For Each item As String In ar
            If item.Length > 3 Then
                Dim tmpDS As String() = item.Split(New Char() {";"c})
                If tmpDS.Length > 1 Then
                    If Not Cmb_ServerName.Items.Contains(tmpDS(0)) Then
                        bolAdd = Cmb_ServerName.Items.Add(tmpDS(0))
                        i += 1
                    End If

                End If
            End If
        Next

        ' i counts only names added from ar, not the saved server, so with one list name added
        ' nothing is preselected.
        If i > 1 Then
            Cmb_ServerName.SelectedIndex = 0
        End If

    End Sub

    Private Sub Btn_TestConnection_Click(sender As Object, e As EventArgs) Handles Btn_TestConnection.Click
        If Cmb_ServerName.Text.Length = 0 Then
            MessageBox.Show("Invalid value", "Set Server", MessageBoxButtons.OK)
            Exit Sub
        End If

        Try
            Dim sbSqlServer As New System.Text.StringBuilder

            sbSqlServer.Append("<Setup>")
            sbSqlServer.Append("<ServerName>")
            sbSqlServer.Append("<ListDatabaseServer>" & EnCrypt(CryPto.UrlEncode(Cmb_ServerName.Text)) & "</ListDatabaseServer>")
            sbSqlServer.Append("</ServerName>")
            sbSqlServer.Append("</Setup>")

            ' False overwrites the file, so only this one server is kept.
            Dim swSqlServer As New StreamWriter(AppPath & "\Setup.xml", False)

            swSqlServer.Write(sbSqlServer.ToString)
            swSqlServer.Flush()
            swSqlServer.Close()

            Dim r1 As DialogResult

            r1 = MessageBox.Show("Setup to server successfully. Please create database " & "!", "Set Server", MessageBoxButtons.OK)

            FormClose.closeParent(Me)
        Catch ex As Exception
            ClsMessages.excepLog(ex)
            Dim r1 As DialogResult

            r1 = MessageBox.Show("Can not setup to server " & ", Check again !", "Create Server", MessageBoxButtons.OK)

            ClsLog.writeLogException()


        End Try
    End Sub

    Private Sub Btn_Close_Click(sender As Object, e As EventArgs) Handles Btn_Close.Click
        FormClose.closeParent(Me)
    End Sub
    Private Sub BtnGetComputer_Click(sender As Object, e As EventArgs) Handles BtnGetComputer.Click
        AppSettings.WaitForm = New frm_wait()
        AppSettings.WaitForm.Show()
        AppSettings.WaitForm.Refresh()
        ' The combo box is passed to getListSQLServer, and the wait form stays visible until that
        ' call returns.
        Dim objServers As Object = NetworkNative.getListSQLServer(Cmb_ServerName)
        FormClose.closeParent(AppSettings.WaitForm)
    End Sub
End Class
