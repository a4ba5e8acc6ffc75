' Handles the toolbar of the flow-diagram control. Split buttons drop their context menus just
' below themselves. Other buttons open shared forms kept in FormRegistry: a new form is made when
' the registry slot is empty or the old instance is closed, and otherwise the open window is
' brought forward, so each slot holds one live instance. JoinRowValues builds a display string
' from the ElementType and ElementField tables of _dataSet. Option Compare Text makes the file's
' string comparisons case-insensitive.
Option Compare Text

Imports SgmlReaderDll
Imports System.Data.OleDb
Imports System.IO
Imports BSXBRL.Frm_ReportSetting.SetReport
Imports System.Globalization.CultureInfo
Imports System.Resources.ResourceManager
Imports Ionic
Imports Ionic.Zip
Imports System.Text
Imports CefSharp
Imports CefSharp.WinForms
Imports System.Web.HttpUtility
Imports Web.Ziper
Imports System.Drawing.Drawing2D
Imports System.DirectoryServices
Imports RemoteClass
Imports WebControlCS
Imports BSXBRL.BrasatiaDownload
Imports App
Partial Public Class FlowDiagram3
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Takes the ETypeName of the type whose code is e, then appends the CodeVal of each
    ''' ElementField row matching both e and f, in the order Select returns them. For example, the
    ''' name "Asset" with CodeVal rows "A" and "B" gives "AssetAB". With no type row, str stays
    ''' Nothing and String.Concat treats it as empty, so only the code values come back. With no
    ''' matches at all, the result is Nothing.
    ''' </summary>
    Private Function JoinRowValues(ByVal e As String, ByVal f As String) As String
        Dim str As String
        ' Select returns an array, empty when nothing matches, so the Length checks are enough.
        Dim dataFill1 As System.Data.DataRow() = _dataSet.Tables("ElementType").Select("ETypeCode='" & e & "'")
        If dataFill1.Length > 0 Then
            str = CStr(dataFill1(0)("ETypeName"))
        End If
        dataFill1 = _dataSet.Tables("ElementField").Select("ETypeCode='" & e & "' and CodeRes='" & f & "'")
        If dataFill1.Length > 0 Then
            For Each dataRow As System.Data.DataRow In dataFill1
                str = String.Concat(str, CStr(dataRow("CodeVal")))
            Next
        End If
        Return str
    End Function

#Region "ButtonFunction"
    Private Sub ShowAuditorMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSplitButton2.Click
        ' menu_Auditor is attached on the first click only, and later clicks reuse whatever menu
        ' is attached.
        If VSplitButton2.ContextMenuStrip Is Nothing Then VSplitButton2.ContextMenuStrip = menu_Auditor
        ' The point is relative to the button, so the menu opens flush under its lower-left
        ' corner.
        VSplitButton2.ContextMenuStrip.Show(VSplitButton2, New System.Drawing.Point(0, VSplitButton2.Size.Height))
    End Sub
    Private Sub ShowStaticTablesMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSpBtn_StaticTables.Click
        ' Needs a ContextMenuStrip assigned elsewhere, because this handler never sets one.
        VSpBtn_StaticTables.ContextMenuStrip.Show(VSpBtn_StaticTables, New System.Drawing.Point(0, VSpBtn_StaticTables.Size.Height))

    End Sub
    Private Sub ShowSplitButton1Menu(ByVal sender As Object, ByVal e As System.EventArgs) Handles VSplitButton1.Click
        VSplitButton1.ContextMenuStrip.Show(VSplitButton1, New System.Drawing.Point(0, VSplitButton1.Size.Height))
    End Sub

#End Region
#Region "Mnu ItemClick"
    Private Sub OnStatusItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("")
    End Sub
    Private Sub OnFirstToolItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("Service is being suspended.")
        Exit Sub
    End Sub
    Private Sub OnSecondToolItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("Service is being suspended.")
        Exit Sub
    End Sub
    Private Sub OnThirdToolItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("")
    End Sub
    Private Sub OnOpenSelectNodeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Search.Click
        If AppSettings.Encoding = "" Or AppSettings.Encoding = "" Then
            ' On first use, the search form is created and given the main form's ds_AllTables, its
            ' first table and the current clipboard text before it is shown.
            If FormRegistry.NewSelectNodeNew2017Form Is Nothing Then
                FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                FormRegistry.NewSelectNodeNew2017Form.SendOption(FormRegistry.MainForm.ds_AllTables, Clipboard.GetText(), FormRegistry.MainForm.ds_AllTables.Tables(0), False, 0)
                ShowMyForm(FormRegistry.NewSelectNodeNew2017Form)
            Else
                ' A registered form that is no longer open is replaced by a new one, because a
                ' closed form cannot be shown again.
                If Not isFormOpen(FormRegistry.NewSelectNodeNew2017Form) Then
                    FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                    FormRegistry.NewSelectNodeNew2017Form.SendOption(FormRegistry.MainForm.ds_AllTables, Clipboard.GetText(), FormRegistry.MainForm.ds_AllTables.Tables(0), False, 0)
                    ShowMyForm(FormRegistry.NewSelectNodeNew2017Form)
                Else
                    ' The value returned by setFocusOnWin is not used.
                    Dim focused = setFocusOnWin(FormRegistry.NewSelectNodeNew2017Form)
                    FormRegistry.NewSelectNodeNew2017Form.Refresh()
                End If
            End If
        End If
    End Sub
    Private Sub OnFourthToolItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("")
    End Sub
    Private Sub OnFlashPageLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WhatsNew.Click
        Try
            ' The page is loaded on every click, but the window is shown only when AllowSorting is
            ' True. Any exception is swallowed, so the click never fails visibly.
            FormRegistry.MainForm.UpdateFlash1.LoadWebPage()

            If AppSettings.AllowSorting = True Then
                ShowMyForm(FormRegistry.MainForm.UpdateFlash1)
            Else

            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub OnNoOpClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub OnTagNotesRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_NT1.Click
        ' Passes Nothing for sender and e, so the main form's handler must not depend on either
        ' argument.
        FormRegistry.MainForm.TagNotesToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub OnTagNotesAltRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_NT2.Click
        ' Does the same as btn_NT1, so both buttons give the same result.
        FormRegistry.MainForm.TagNotesToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub OnEmptyActionClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub OpenHelpVideoDemo(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vbtn_Video.Click
        ' Follows the same create-or-focus pattern as the search button, but tests with
        ' checkFrmClose. It links the main form and sets it maximized on top before the first
        ' Show.
        If FormRegistry.HelpVideoDemoForm Is Nothing Then
            FormRegistry.HelpVideoDemoForm = New frm_HelpVideoDemo
            setMainFormReferance(FormRegistry.HelpVideoDemoForm, FormRegistry.MainForm)
            ShowFormOnTop(FormRegistry.HelpVideoDemoForm, FormWindowState.Maximized)
            ShowMyForm(FormRegistry.HelpVideoDemoForm)
        Else
            If (checkFrmClose(FormRegistry.HelpVideoDemoForm)) Then
                FormRegistry.HelpVideoDemoForm = New frm_HelpVideoDemo
                setMainFormReferance(FormRegistry.HelpVideoDemoForm, FormRegistry.MainForm)
                ShowFormOnTop(FormRegistry.HelpVideoDemoForm, FormWindowState.Maximized)
                ShowMyForm(FormRegistry.HelpVideoDemoForm)
            Else
                Dim b = setFocusOnWin(FormRegistry.HelpVideoDemoForm)
            End If
        End If
    End Sub
    Private Sub LaunchHelpFile(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Starts the file under Application.StartupPath when it exists. Otherwise it calls
            ' PrepareHelpFile and checks again, and does nothing if the file is still absent.
            ' Errors are swallowed.
            If IO.File.Exists(Application.StartupPath & "") Then
                Dim helpProcess As Process = Process.Start(Application.StartupPath & "")
            Else
                PrepareHelpFile()
                If IO.File.Exists(Application.StartupPath & "") Then
                    Dim startedProcess As Process = Process.Start(Application.StartupPath & "")
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

    Private Sub ShowImportXmlMenu(ByVal sender As Object, ByVal e As EventArgs) Handles btn_importXmlNew.Click
        ' Uses the same drop-down placement as the other split buttons and likewise needs a menu
        ' already attached.
        btn_importXmlNew.ContextMenuStrip.Show(btn_importXmlNew, New System.Drawing.Point(0, btn_importXmlNew.Size.Height))
    End Sub

End Class
