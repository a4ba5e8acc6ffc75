' Loads the balance-sheet form by adding a toolbar through RobustMethod and tags one spreadsheet
' row with a cell comment. The tagging routine drives the OWC11 spreadsheet control ExcelObj
' through late-bound CallByName calls and reads lastrowx, which must be set before it runs; any
' exception it raises is swallowed.
Option Explicit On

Imports System.Data.OleDb
Imports System.Web
Imports AxOWC11
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms
Imports mshtml
Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
        RobustMethod.ToolBarAddIn(Me)
    End Sub

    Private Sub FillSpreadsheetRows(ByVal kd As String)
        Try
            ' Scanning starts at row 16 and includes lastrowx; if lastrowx is below 16, the loop
            ' body never runs.
            For rownum As Integer = 16 To lastrowx
                ' Only the first column C cell whose formula text contains Context is commented,
                ' because Exit For ends the scan there.
                If Convert.ToString(CallByName(CallByName(ExcelObj, "ActiveSheet", VbGet).Range("C" & rownum), "FORMULA", VbGet)).Contains("Context") Then
                    If Convert.ToString(CallByName(CallByName(ExcelObj, "ActiveSheet", VbGet).Range("C" & rownum), "FORMULA", VbGet)) <> "" Then
                        CallByName(CallByName(ExcelObj, "ActiveSheet", VbGet).Range("C" & rownum), "Select", VbMethod, New Object() {})
                        ' The comment text is namespaceauthor: followed by C6's formula, so a C6
                        ' holding abc gives namespaceauthor:abc.
                        CallByName(CallByName(ExcelObj, "ActiveSheet", VbGet).Range("C" & rownum), "AddComment", VbMethod, New Object() {"namespaceauthor:" & CallByName(CallByName(ExcelObj, "ActiveSheet", VbGet).Range("C" & 6), "FORMULA", VbGet)})
                        Exit For
                    Else
                        CallByName(CallByName(ExcelObj, "Sheets", VbGet).Range("C" & rownum), "Select", VbMethod, New Object() {})
                        CallByName(CallByName(ExcelObj, "Sheets", VbGet).Range("C" & rownum), "AddComment", VbMethod, New Object() {"namespaceauthor:"})
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnSpreadBeforeKeyPress(sender As Object, e As AxOWC11.ISpreadsheetEventSink_BeforeKeyPressEvent) Handles ExcelObj.BeforeKeyPress

    End Sub

    Private Sub OnFormResize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

#End Region

End Class
