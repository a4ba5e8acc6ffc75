''' <summary>
''' Inserts one red-fonted row into the active Excel sheet at the row number typed into txt_colnum,
''' and shows in Label2 the character one code above that number. insertedRow remembers that row so
''' the next edit removes it first, and Num keeps the entered value.
''' </summary>
Public Class Frm_CurrYearColm
    Public Property Num As Integer
    ''' <summary>
    ''' Zero means no row is inserted; otherwise this row is deleted on the next text change.
    ''' </summary>
    Private insertedRow As Integer = 0
    Public Sub sendopton(ByVal path As String)

    End Sub

    Private Sub txtput(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_colnum.TextChanged
        Num = 1 '只有一列的区域
        Try
            If insertedRow > 0 Then
                excelobj.ActiveSheet.Rows(insertedRow).Delete()
                insertedRow = 0
            End If
            If Trim(txt_colnum.Text).Length > 0 Then
                ' Example: typing "65" inserts row 65 and shows Chr(66) in Label2; non-numeric
                ' text throws here and the Catch leaves everything unchanged.
                Dim firstcell As Integer = CInt(CStr(txt_colnum.Text))
                Dim chartemp As Char = Chr(firstcell)
                Label2.Text = Chr(firstcell + 1)
                Num = CInt(CStr(txt_colnum.Text))
                ' Runs on every text change; the row added for the previous value is removed first.
                excelobj.ActiveSheet.Rows(firstcell).Insert() '添加新行
                insertedRow = firstcell
                '格式化大分類首行
                excelobj.ActiveSheet.Rows(firstcell).Font.Color = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(16, Byte), Integer), CType(CType(7, Byte), Integer)))
            Else
                ' An empty box leaves no inserted row, because any earlier row was already deleted
                ' above.
                Label2.Text = ""

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Frm_CurrYearColm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.FormCaption1.CaptionLabel.Text = "當年度預約數欄位（只輸入數字）"
    End Sub

    '按esc關閉
    Private Sub Frm_CurrYearColm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
