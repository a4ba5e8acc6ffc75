' Handles buttons on this flow diagram control. Two handlers hand off to menu handlers on the main
' form, three start external processes whose targets are read from
' App.ManifestDataHolder.GetString2 by numeric key, and one helper shows a balloon tooltip next to
' the cursor.
Imports System.Net.Mail
Imports System.Drawing.Drawing2D


Partial Public Class FlowDiagram3
    Inherits System.Windows.Forms.UserControl

    Private Sub OnIntangibleDetailsClick(sender As Object, e As EventArgs)
        ' Both arguments are Nothing, so the main form's handler receives no sender or event data.
        App.FormRegistry.MainForm.AdditionalDetailsOfIntangibleAssetsToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The icon arrives in strTitle. The balloon is placed relative to the cursor in ctrl's client
    ''' coordinates, shifted right by xoff and up by yoff, and stays for 2500 ms. With the cursor at
    ''' (100, 50) and default offsets, it appears at (120, 50).
    ''' </summary>
    Private Sub ShowValidationError(ByVal DoToolTip As String, ByVal ctrl As Control, Optional ByVal strTitle As ToolTipIcon = ToolTipIcon.Info, Optional ByVal ToolTiptitle As String = "Input Validation Error..!!", Optional ByVal xoff As Integer = 20, Optional ByVal yoff As Integer = 0)
        _toolTip.ToolTipTitle = ToolTiptitle
        _toolTip.ToolTipIcon = strTitle
        _toolTip.IsBalloon = True
        _toolTip.ShowAlways = True
        _toolTip.Show(DoToolTip, ctrl, ctrl.PointToClient(Cursor.Position).X + xoff, ctrl.PointToClient(Cursor.Position).Y - yoff, 2500)
    End Sub

    Private Sub LaunchFirstTool(sender As Object, e As EventArgs) Handles btn_Excel.Click
        ' Any failure to start the process is caught and shown to the user.
        Try
            Process.Start(App.ManifestDataHolder.GetString2(12456))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same start-and-report pattern as LaunchFirstTool, with a different key.
    ''' </summary>
    Private Sub LaunchSecondTool(sender As Object, e As EventArgs) Handles btn_Word.Click
        Try
            Process.Start(App.ManifestDataHolder.GetString2(12475))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Only the manifest key differs from the other two launchers.
    ''' </summary>
    Private Sub LaunchThirdTool(sender As Object, e As EventArgs) Handles btn_Calc.Click
        Try
            Process.Start(App.ManifestDataHolder.GetString2(12498))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub OnOpenTicketClick(sender As Object, e As EventArgs) Handles btn_OpnTkt.Click
        ' Hands off to the main form's menu handler, again with no sender or event data.
        App.FormRegistry.MainForm.OpenTicketToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub PlaceholderHandlerOne(sender As Object, e As EventArgs)

    End Sub

    Private Sub PlaceholderHandlerTwo(sender As Object, e As EventArgs)

    End Sub

    Private Sub PlaceholderHandlerThree(sender As Object, e As EventArgs)

    End Sub

    Private Sub PlaceholderHandlerFour(sender As Object, e As EventArgs)

    End Sub

    Private Sub PlaceholderHandlerFive(sender As Object, e As EventArgs)

    End Sub

    Private Sub PlaceholderHandlerSix(sender As Object, e As EventArgs)

    End Sub

End Class
