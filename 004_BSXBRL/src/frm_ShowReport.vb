' Displays an HTML report string in WebBrowser1 and prints it once loaded; the print button saves
' that text beside the executable and reloads the browser from the file.
Imports System.IO

Public Class frm_ShowReport
    Dim rePList As String
    ''' <summary>
    ''' Set by ShowReport so that only the next finished load triggers printing.
    ''' </summary>
    Dim printPending As Boolean

    Private Sub frm_ShowReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Sub ShowReport(ByVal str As String)
        rePList = str
        printPending = True
        WebBrowser1.DocumentText = str
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' Later loads, such as the file navigation in btn_Print's handler, find the flag cleared
        ' and do not print.
        If printPending Then
            printPending = False
            WebBrowser1.Print()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btn_Print.Click
        Dim oFileName As String
        oFileName = My.Application.Info.DirectoryPath & "\reportData.txt"
        If System.IO.File.Exists(oFileName) Then
            File.Delete(oFileName)
        End If
        Dim MyFile As New System.IO.StreamWriter(oFileName, False)
        'write
        MyFile.Write(rePList)
        MyFile.Close()
        WebBrowser1.Navigate(oFileName)

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub
End Class
