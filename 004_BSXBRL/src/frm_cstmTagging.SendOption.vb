Imports System.IO
Imports App

''' <summary>
''' The open calls Frm_CstmTaggingWord and Frm_worddoc make on the tagging screen. A copy of those
''' lines of frm_cstmTagging.2.vb, which is not in the build yet; this piece goes when that file comes in.
''' </summary>
Partial Public Class frm_cstmTagging
    Public Sub SendOption1()
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub

    Public Sub sendoption(ByVal FilePath As String, ByVal DocId As Integer)
        Try
            _cellRefSeed = DocId
            Try
                Dim loaded As Boolean = Spreadsheet.LoadDocument(FilePath)
                Dim path() As String = Nothing
                Dim pth As String = String.Empty
                Dim img As String = String.Empty
                If Not loaded Then
                    path = FilePath.Split(".")
                    If Trim(path(0)) = "Template" Then
                        pth = Trim(path(1) & "\")
                        img = Trim(path(2) & ".")
                    Else
                        pth = Trim(path(0) & "Template" & path(2))
                        img = Trim(path(3) & ".")
                    End If
                    If File.Exists(Trim(img)) And Trim(path(1)) <> "Template" Then
                        File.Delete(Trim(img))
                        File.Delete(Trim(pth))
                    End If
                    Dim x As New ProcessStartInfo
                    x.FileName = Application.StartupPath & "\WinTransform.exe"
                    x.Arguments = Chr(34) & StringConverter2.AsString(FilePath) & Chr(34)
                    Dim zipcall As New System.Diagnostics.Process
                    zipcall.StartInfo = x
                    Dim started As Boolean = zipcall.Start()
                    zipcall.WaitForExit()

                    If File.Exists(Trim(pth)) Then
                        Dim Chkvr As Boolean = Spreadsheet.LoadDocument(Trim(pth))
                        Dim cmd As New OleDbCommand
                        Dim img1() As Byte = SessionState.ToBytes(Base64Encoder.Encode(Trim(pth)))
                        Dim parimg As OleDbParameter = cmd.Parameters.AddWithValue("@img", Trim(pth))
                        Dim parpid As OleDbParameter = cmd.Parameters.AddWithValue("@file", Mid(Trim(pth), InStrRev(Trim(pth), ManifestDataHolder.GetString2(3019)) + 1))
                        Dim parimg1 As OleDbParameter = cmd.Parameters.AddWithValue("@data", img1)
                        Dim parpth As OleDbParameter = cmd.Parameters.AddWithValue("@path", "C:/Documents and Settings/user/My Documents/Temp/")
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, ManifestKeyHolder.GetInt(255268))
                        Dim i1 As Integer = _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "VCH_INSERTTEMPLATEDOCUMENT " & _cellRefSeed, AppSettings.LastMessage, SessionState.ToBytes(cmd))
                    End If
                End If
                Spreadsheet.Dock = System.Windows.Forms.DockStyle.None
                Spreadsheet.Refresh()

            Catch ex As Exception
                Dim i As DialogResult = MessageBox.Show("No Template Found" & vbCrLf & ex.Message)

            End Try
        Catch ex As Exception
            Dim i As DialogResult = MessageBox.Show("PROGRAM NOT INSTALLED PROPERLY WinTransform " & vbCrLf & ex.Message)
        End Try

    End Sub
End Class
