' Shows a read-only grid of recently used companies, read from the tab-separated file
' LastUsedCompanies.txt in the working directory. On load, doFill turns each line into a DataTable
' row numbered by its position in the file. It then binds the table through a DataView sorted by
' that number descending, so later lines appear first. Escape closes the form and Enter is marked
' handled. Any failure while reading, parsing or formatting is reported through
' SessionState.ShowError instead of being thrown.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports WinHTMLEditorControl
Imports App
Public Class Frm_LastUsedCompany

    Sub New()
        InitializeComponent()
        ' KeyPreview lets the form's KeyDown handler see Escape and Enter even while the grid has
        ' focus.
        Me.KeyPreview = True
    End Sub

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' Painting everything in WM_PAINT with double buffering reduces grid flicker, and
        ' UpdateStyles applies the new styles to the handle that now exists.
        SetStyle((ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint), True)
        Me.UpdateStyles()
    End Sub

    Private Sub CloseForm(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub Frm_LastUsedCompany_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        doFill()

    End Sub


    Private Sub Frm_LastUsedCompany_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If

    End Sub


    Private Sub doFill()

        Try
            Dim dt As DataTable = New DataTable()
            Dim pqID = dt.Columns.Add("ID", GetType(Integer))
            Dim pqcntext = dt.Columns.Add("contextID", GetType(String))
            Dim pqname = dt.Columns.Add("Name", GetType(String))
            Dim pqvalue = dt.Columns.Add("value", GetType(String))
            Dim pqstart = dt.Columns.Add("start", GetType(Date))
            Dim pqEnd = dt.Columns.Add("end", GetType(Date))
            Dim a As Integer = 0
            Dim lines() As String
            lines = IO.File.ReadAllLines(WorkingPath & "LastUsedCompanies.txt")
            For Each line As String In lines
                ' Four-field lines leave end null, and the fourth field is converted by the Date
                ' column itself. Six-field lines go through CDate, ignore the sixth field, and an
                ' unparsable date aborts the whole fill. Lines with any other field count are
                ' skipped.
                Dim ss() As String = line.Split(vbTab)
                If ss.Length = 4 Then
                    dt.Rows.Add(a, ss(0), ss(1), ss(2), ss(3), DBNull.Value)
                ElseIf ss.Length = 6 Then
                    dt.Rows.Add(a, ss(0), ss(1), ss(2), CDate(ss(3)), CDate(ss(4)))
                End If

                ' The counter advances for every line, including skipped ones. Three lines where
                ' the second has five fields therefore yield IDs 0 and 2.
                a = a + 1
            Next
            If dt.Rows.Count > 0 Then
                dgv.RowTemplate.Height = 25
                dgv.DefaultCellStyle.Font = New Font("Segoe UI", 10.0!, FontStyle.Regular)
                dgv.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
                dgv.AllowUserToAddRows = False
                Dim dv As DataView = New DataView(dt)
                ' Descending ID puts the last line of the file at the top.
                dv.Sort = "ID DESC"
                dgv.DataSource = dv
                dgv.RowsDefaultCellStyle.BackColor = Color.White
                dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
                If dgv.Columns.Contains("ID") Then
                    dgv.Columns("ID").Width = 60
                End If
                If dgv.Columns.Contains("contextID") Then
                    dgv.Columns("contextID").Width = 100
                End If
                If dgv.Columns.Contains("Name") Then
                    dgv.Columns("Name").Width = 250
                End If
                If dgv.Columns.Contains("value") Then
                    dgv.Columns("value").Width = 150
                End If
                If dgv.Columns.Contains("start") Then
                    ' Dates display as day/month/year regardless of the machine's culture.
                    dgv.Columns("start").DefaultCellStyle.Format = "dd/MM/yyyy"
                    dgv.Columns("start").Width = 100
                End If
                If dgv.Columns.Contains("end") Then
                    dgv.Columns("end").DefaultCellStyle.Format = "dd/MM/yyyy"
                    dgv.Columns("end").Width = 100
                End If
                dgv.ReadOnly = True
            End If
        Catch ex As Exception
            SessionState.ShowError("Can't Fill The list of last opened companies : " & ex.Message)
        End Try


    End Sub
End Class
