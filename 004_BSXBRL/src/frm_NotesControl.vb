''' <summary>
''' Hosts a Word document inside the embedded framer control and loads HTML form data into it
''' through the clipboard. SendOption is the entry point: it saves the user's clipboard, makes sure
''' a document is open through OpenBlankDoc, pastes the adjusted HTML into that document, then puts
''' the saved clipboard content back. The doc field is assigned only in SendOption and is then used
''' by the resize, autofit and view-toggle handlers, so those act on a document only after
''' SendOption has run. rtfData and rtfFormat keep the saved clipboard between calls, so closing the
''' form can restore it too.
''' </summary>
Public Class frm_NotesControl
    Dim doc As Word.Document
    Dim DataForm As String
    Dim WebForm As New WebBrowser
    Dim rtfData As Object
    ''' <summary>
    ''' Records the format rtfData was read in, so SetData puts the content back under the same
    ''' format.
    ''' </summary>
    Dim rtfFormat As String = DataFormats.Rtf
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub SendOption(ByVal data As String, ByVal DataType As String)
        Try

            Try
                ' Reset to RTF on each call because a previous call may have left it as Text.
                rtfFormat = DataFormats.Rtf
                rtfData = Clipboard.GetData(DataFormats.Rtf)
                ' When nvlBln does not hold for the RTF data, the clipboard is read as plain text
                ' instead, and the format is switched to match.
                If Not cls.SQLProcess.nvlBln(rtfData) Then
                    rtfData = Clipboard.GetText(TextDataFormat.Text)
                    rtfFormat = DataFormats.Text
                End If
            Catch ex As Exception
                err_bsxbrl.ErrorListVB.Add("Error copying form data :" & WebControlCS.cls_Error.func_Err_process(ex))
                err_bsxbrl.err_handle()
            End Try


            DataForm = DataType
            ' A new document is created only when the control has none; otherwise the paste goes
            ' into the existing document.
            If AxFramerControl1.ActiveDocument Is Nothing Then
                OpenBlankDoc()
            End If

            Try

                ' Adjusts the HTML before pasting: a rowspan of -1 becomes 1, and bare column tags
                ' gain a space, e.g. "<col>" becomes "<col >". Only the exact all-uppercase and
                ' all-lowercase forms are matched.
                data = Replace(Replace(Replace(data, "rowspan=-1", "rowspan=1"), "<COL>", "<COL >"), "<col>", "<col >")

                ' The paste below reads from the clipboard, so the data has to be placed there
                ' first, which overwrites the content saved above.
                WebControlCS.cls_ClipBoard.CopyToClipboard(data)

                doc = AxFramerControl1.ActiveDocument
            Catch ex As Exception
                err_bsxbrl.ErrorListVB.Add("Error copying form data to Word:" & WebControlCS.cls_Error.func_Err_process(ex))
                err_bsxbrl.err_handle()

            End Try
            ClearWord()
            Try
                If cls.SQLProcess.nvlBln(data) Then
                    ' Pasting into the whole document range replaces the existing content rather
                    ' than appending to it.
                    doc.Range.PasteSpecial(DataType:=Word.WdPasteDataType.wdPasteHTML)

                End If


            Catch ex As Exception
                err_bsxbrl.ErrorListVB.Add("Error pasting form data to Word:" & WebControlCS.cls_Error.func_Err_process(ex))
                err_bsxbrl.err_handle()

            End Try

            cls.SQLProcess.RelinqClipboard()
            Try

                ' Puts back the clipboard content saved at the start, under its original format,
                ' so the user's clipboard survives the transfer.
                Clipboard.SetData(rtfFormat, rtfData)

            Catch ex As Exception
                err_bsxbrl.ErrorListVB.Add("Error Restoring Clipboardata :" & WebControlCS.cls_Error.func_Err_process(ex))
                err_bsxbrl.err_handle()
            End Try

        Catch ex As Exception
            err_bsxbrl.ErrorListVB.Add("Error Sending Form Data :" & WebControlCS.cls_Error.func_Err_process(ex))
            err_bsxbrl.err_handle()
        End Try

    End Sub
    ''' <summary>
    ''' Writes an HTML file under USERPATH and opens it in the framer control. When data is given,
    ''' it is wrapped in a Word-flavoured HTML page. Otherwise data is written as it is, which is
    ''' empty by default.
    ''' </summary>
    Public Sub OpenBlankDoc(Optional ByVal data As String = "")
        Dim halt As Integer = 0

        Try
            If IO.Directory.Exists(cls.WebTemp.USERPATH) Then
                ' The temp folder and everything in it is removed on each call. This happens
                ' before the Re label, so a retry does not delete it again.
                IO.Directory.Delete(cls.WebTemp.USERPATH, True)
            End If
        Catch ex As Exception
            err_bsxbrl.err_handle()
        End Try


' Retry target, reached at most once, when halt has become 1 after the first failure.
Re:
        Try

            Dim sqlStr As New System.Text.StringBuilder
            sqlStr.Append("None")
            sqlStr.Append("<html xmlns:v=rn urn:schemas-microsoft-com:vml")

            sqlStr.Append(" xmlns:w=""urn:schemas-microsoft-com:office:word"" xmlns:m=""http://www.w3.org/1998/Math/MathML"""
            )
            sqlStr.Append("xmlns:x=""urn:schemas-microsoft-com:office:excel""")
            sqlStr.Append("xmlns:p=""urn:schemas-microsoft-com:office:powerpoint""")

            sqlStr.Append("><meta http-equiv=Content-Type content=""text/html; charset=iso-8859-2""><head><title></title>"
            )
            sqlStr.Append("<xml></xml><body>")
            sqlStr.Append(data)
            sqlStr.Append("</body></html>")

            If cls.SQLProcess.nvlBln(data) Then

                ' The file name comes from GetUniqueKey with halt as its argument, so a retry
                ' passes 1 instead of 0.
                Dim FName As String = "Doc_" & WebControlCS.cls_Error.GetUniqueKey(halt)

                ' Closes the current document before the new file is opened.
                AxFramerControl1.Close()
                If IO.File.Exists(IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html")) Then
                    AxFramerControl1.Open((IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html")))
                Else
                    ' The folder may be missing, for example after the delete above, so it is
                    ' created before the file is written.
                    If IO.Directory.Exists(cls.WebTemp.USERPATH) Then
                        IO.File.WriteAllText(IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html"), sqlStr.ToString)

                    Else
                        Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(cls.WebTemp.USERPATH)
                        IO.File.WriteAllText(IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html"), sqlStr.ToString)
                    End If
                    AxFramerControl1.Open((IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html")))
                End If


            Else
                Dim FName As String = "Doc_" & WebControlCS.cls_Error.GetUniqueKey(halt)

                AxFramerControl1.Close()
                If IO.File.Exists(IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html")) Then
                    AxFramerControl1.Open((IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html")))
                Else
                    If IO.Directory.Exists(cls.WebTemp.USERPATH) Then
                        IO.File.WriteAllText(IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html"), data)

                    Else
                        Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(cls.WebTemp.USERPATH)
                        IO.File.WriteAllText(IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html"), data)
                    End If
                    AxFramerControl1.Open((IO.Path.Combine(cls.WebTemp.USERPATH, FName & ".html")))
                End If

            End If

        Catch ex As Exception
            ' halt counts failed attempts and is passed to GetUniqueKey on the retry from Re.
            halt += 1
            ' Only the first failure retries. A second failure makes halt 2, so the error is
            ' logged and the method returns.
            If halt = 1 Then
                GoTo Re
            End If
            err_bsxbrl.ErrorListVB.Add("Error opening blank document :" & WebControlCS.cls_Error.func_Err_process(ex))
            err_bsxbrl.err_handle()

        End Try


    End Sub
    Private Sub NotesControl_Load()

    End Sub

    Private Sub frm_NotesControl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Restores the clipboard content saved by the most recent SendOption when the form closes.
        Clipboard.SetData(rtfFormat, rtfData)


        Me.Dispose(True)
    End Sub

    Private Sub Form2_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        IsConnected = True
        ResizeWord()

    End Sub
    Public Sub ClearWord()


    End Sub
    Public Sub ResizeWord()
        Try

            tf.setViewport(doc)

        Catch ex As Exception
            err_bsxbrl.err_handle()
        End Try


    End Sub
    Public Sub AutofitWord()
        Try

            ' Sets each table to fit the window width. An exception on one table ends the loop, so
            ' later tables are left unchanged.
            For Each wordtable As Word.Table In doc.Tables
                wordtable.AllowAutoFit = True
                wordtable.AutoFitBehavior(Word.WdAutoFitBehavior.wdAutoFitWindow)
            Next

        Catch ex As Exception
            err_bsxbrl.err_handle()
        End Try


    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        App.Unload(Me)
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        ' Toggles protection according to IsViewMode: in view mode it shows the hide-menu button
        ' and passes True to ProtectDocument, otherwise it passes False.
        If cls.WebControls.IsViewMode(Me.AxFramerControl1) Then

            Me.btn_HideMenu.Visible = True


            cls.WebControls.ProtectDocument(Me.AxFramerControl1, True)


        Else
            cls.WebControls.ProtectDocument(Me.AxFramerControl1, False)


        End If
    End Sub

    Private Sub btn_View_Click(sender As Object, e As EventArgs) Handles btn_View.Click
        Try
            ' Switches between print layout and web layout. Any other current view becomes print
            ' layout.
            If doc.Application.ActiveWindow.ActivePane.View.Type = Word.WdViewType.wdPrintView Then
                doc.Application.ActiveWindow.ActivePane.View.Type = Word.WdViewType.wdWebView
            Else
                doc.Application.ActiveWindow.ActivePane.View.Type = Word.WdViewType.wdPrintView
            End If
        Catch ex As Exception
            err_bsxbrl.err_handle()
        End Try

    End Sub

    Private Sub btn_HideMenu_Click(sender As Object, e As EventArgs) Handles btn_HideMenu.Click

        ' Passes True to HideMenu when HideMode does not hold and False when it does, so each
        ' click flips the state.
        If Not cls.WebControls.HideMode(Me.AxFramerControl1) Then
            cls.WebControls.HideMenu(Me.AxFramerControl1, True)


        Else

            cls.WebControls.HideMenu(Me.AxFramerControl1, False)

        End If
    End Sub

    Private Sub btn_Frmt_Click(sender As Object, e As EventArgs) Handles btn_Frmt.Click
        AutofitWord()
    End Sub
End Class
