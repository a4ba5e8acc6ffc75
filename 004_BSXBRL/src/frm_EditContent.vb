''' <summary>
''' Lets the user edit the HTML content attached to a tree-grid node and save it through a remote
''' server for one element code and year. SendOption must run first: it fills the caption and editor
''' from the node and stores the element code and year that the save uses. The save sends two
''' commands in sequence, the second only if the first reports no status text. AppSettings.ViewName
''' is left holding the saved HTML on success, or a stored fallback string on any failure.
''' </summary>
Public Class frm_EditContent

    Private tmpYEAR_GAAP_ID As Integer
    Private tmpELE_CODE As String
    Dim ws As RemoteClass.RemoteServer

    Sub New()
        InitializeComponent()
    End Sub

    Public Sub SendOption(ByVal nd As AdvancedDataGridView.TreeGridNode, ByVal Yyear As Integer)

        ' The caption and editor body are read from node cells, but the element code comes from
        ' the array returned by NodeAccessor.GetCells.
        WebCaptionForm1.CaptionLabel.Text = CStr(nd.Cells(AppHelpers.EnumLookup.GetInt(22800)).Value)
        StartPosition = CType(AppHelpers.EnumLookup.GetInt(22804), System.Windows.Forms.FormStartPosition)
        HtmlEditor1.BodyHtml = CStr(AppHelpers.SessionState.Clean(nd.Cells(AppHelpers.EnumLookup.GetInt(22808)).Value))

        tmpYEAR_GAAP_ID = Yyear
        Dim cellData As Object = AppHelpers.NodeAccessor.GetCells(nd)
        tmpELE_CODE = CStr(cellData(AppHelpers.EnumLookup.GetInt(22820)))
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            ws = New RemoteClass.RemoteServer()

            Dim tmp As Object

            ' The first command's text is built by concatenating stored fragments with the element
            ' code and the year. The server reports problems through AppSettings.ConnectionStatus
            ' rather than by throwing.
            tmp = ws.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(37586) & AppHelpers.SessionState.ToStr(tmpELE_CODE) & AppHelpers.ManifestDataHolder.GetString2(37681) & tmpYEAR_GAAP_ID.ToString(), AppHelpers.AppSettings.ConnectionStatus, CType(Nothing, Byte()))
            If AppHelpers.StringComparer.CompareString(CStr(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(22824) <> 0) <> 0 Then
                Dim tmpres As System.Windows.Forms.DialogResult = MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
                AppHelpers.AppSettings.ViewName = AppHelpers.ManifestDataHolder.GetString2(37706)
                ' Returning here skips Close(), so the form stays open after the message.
                Return
            End If

            ' OleDb binds parameters by position, so these three must be added in the order their
            ' placeholders appear in the command text.
            Dim tmpcmd As OleDbCommand = New OleDbCommand
            tmpcmd.CommandText = AppHelpers.ManifestDataHolder.GetString2(37725)
            Dim tmpParaELE_DES As OleDbParameter = tmpcmd.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(37901), tmpELE_CODE)
            Dim tmpParaValue As OleDbParameter = tmpcmd.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(37926), CStr(HtmlEditor1.BodyHtml))
            tmpcmd.Parameters.Add(AppHelpers.ManifestDataHolder.GetString2(37937), CType(AppHelpers.EnumLookup.GetInt(22828), OleDbType)).Value = tmpYEAR_GAAP_ID
            tmp = ws.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.Build(tmpcmd), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.SerializeParameters(tmpcmd))
            ' Both conditions are evaluated. A Nothing result, or a comparison result above the
            ' looked-up limit, is treated as failure.
            If tmp Is Nothing Or (CLng(AppHelpers.StringComparer.CompareString(CStr(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(22832) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.EnumLookup.GetInt(22836)) And &HFFFFFFFFL) Then
                Dim tmpres As System.Windows.Forms.DialogResult = MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(37950) & AppHelpers.AppSettings.ConnectionStatus)
                AppHelpers.AppSettings.ViewName = AppHelpers.ManifestDataHolder.GetString2(37706)
            Else
                AppHelpers.AppSettings.ViewName = CStr(HtmlEditor1.BodyHtml)
            End If
        Catch ex As Exception
            ' Any exception also gets the fallback, and Close() still runs afterwards.
            AppHelpers.AppSettings.ViewName = AppHelpers.ManifestDataHolder.GetString2(37706)
        End Try
        Close()
    End Sub

    Private Sub frm_EditContent_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form is disposed during closing, so it is not reused after it closes.
        Dispose(AppHelpers.EnumLookup.GetInt(22840) <> 0)
    End Sub

    Private Sub frm_EditContent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Close()
    End Sub
End Class
