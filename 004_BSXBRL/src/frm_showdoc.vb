' Shows a document inside the embedded framer control, lets the user save a copy as a .doc file,
' and closes the form. On load the form maximizes itself and opens the file whose path comes from
' MDIParent1.SetExeDir. The save button hands the chosen path back to the same control. Errors
' during loading and saving are caught and dropped without any message.
Imports Word = Microsoft.Office.Interop.Word

Public Class frm_showdoc
    Public WithEvents WordApplication As Word.Application

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frm_showdoc_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            WindowState = FormWindowState.Maximized
            Text = "文件顯示"
            ' Set before Open so the policy is already in force when the document loads.
            AxFramerControl1.ActivationPolicy = DSOFramer.dsoActivationPolicy.DISABLE_EXTERNAL_DOCUMENT_LINKS
            Dim istr As String = ""
            ' Any exception from building the path or opening the file is swallowed, which leaves
            ' the frame empty.
            istr = MDIParent1.SetExeDir("RPTDoc")
            AxFramerControl1.Open(istr)
            Dim ress As Boolean = AxFramerControl1.DocumentOpened
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AxFramerControl1_OnFileCommand(sender As Object, e As AxDSOFramer._DFramerCtlEvents_OnFileCommandEvent) Handles AxFramerControl1.OnFileCommand

    End Sub

    Private Sub AxFramerControl1_DocumentBeforeClose(ByVal ActiveDocument As Word.Document, ByRef bscancel As Boolean)
    End Sub

    Private Sub AxFramerControl1_DocumentBeforeSave(ByVal ActiveDocument As Word.Document, ByRef bscancel As Boolean, ByRef issavaAs As Boolean)
    End Sub

    Private Sub AxFramerControl1_BeforeShortcutKey(ByVal Selection As Word.Selection, ByRef iscancel As Boolean)
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Try
            Dim savefile As New SaveFileDialog
            savefile.DefaultExt = "doc"
            savefile.Filter = "文件(*.doc)|*.doc"
            Dim dlgres As DialogResult = savefile.ShowDialog
            ' Saving happens only for a non-empty name and a result other than Cancel.
            If savefile.FileName <> "" Then
                Select Case dlgres
                    Case Windows.Forms.DialogResult.Cancel
                    Case Else
                        AxFramerControl1.SaveAs(savefile.FileName, True)
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' Disposing the form also releases its child controls, including the framer and the
        ' document it holds.
        Me.Dispose()
    End Sub
End Class
