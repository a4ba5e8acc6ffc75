' Sums a numeric field from two DataTables for one account and statement type, opens a PDF from
' the work directory, and shows an update web page from a partial user control. ShortListView
' compares ListView rows by one column as text, number or date. SortColumn, Order and SortDataType
' must be set before a sort, because Compare reads all three.
Imports App

Partial Public Class FlowDiagram
    Inherits System.Windows.Forms.UserControl

    Private Function BuildLabel(ByVal accountCode As String, ByVal stmtType As String) As String
Dim result As String
Dim rows As DataRow()
' The account code is quoted in the filter, but stmtType is appended unquoted, so it must already
' be a valid numeric literal for the Select expression.
rows = _dataStore.Tables("AA_Connection").Select("AA_Account_Code_PK='" & SessionState.ToStr(accountCode) & "' AND Fin_Stmt_Type_PK=" & stmtType)
' Only the first matching AA_Connection row seeds the total. Each AA_Detail row is then added to
' it, so a connection value of 100 with detail values of 20 and 5 returns "125". The Double sum
' goes back to String through the return type.
If rows.Length > 0 Then result = CDbl(SessionState.Clean(rows(0).Item("Language_Label_1_Nppes")))
rows = _dataStore.Tables("AA_Detail").Select("AA_Account_Code_PK='" & SessionState.ToStr(accountCode) & "' AND Fin_Stmt_Type_PK=" & stmtType)
If rows.Length > 0 Then
For Each row As DataRow In rows
result = CDbl(SessionState.Clean(result)) + CDbl(SessionState.Clean(row.Item("Language_Label_1_Nppes")))
Next
End If
Return result
End Function
#Region " WebBrowser Interfaces "
    ''' <summary>
    ''' Loads the default page every time, but shows the control only when AllowSorting is set. Any
    ''' exception is swallowed, so a failed load leaves the form as it was.
    ''' </summary>
    Private Sub OnFlashLoaded(ByVal sender As System.Object, ByVal e As System.EventArgs)
Try
FormRegistry.MainForm.UpdateFlash1.LoadWebPage() 'default web page.
If AppSettings.AllowSorting Then
FormRegistry.MainForm.UpdateFlash1.Show()
End If
Catch ex As Exception
End Try
End Sub
Private Sub OnDiagramResize(ByVal sender As System.Object, ByVal e As System.EventArgs)

End Sub
Private Sub OnDiagramPaint(ByVal sender As System.Object, ByVal e As System.EventArgs)

End Sub
Private Sub OnDiagramKeyDown(ByVal sender As System.Object, ByVal e As System.EventArgs)

End Sub
#End Region
    Private Sub OnDiagramMouseMove(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
#Region " Api_Button_Properties "
    Private Sub OnDiagramMouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Opens the PDF with its associated application if the file exists. Otherwise it calls
    ''' SessionState.Clean() and checks again, so the file is opened only if it exists after that
    ''' call. Errors are ignored.
    ''' </summary>
    Private Sub OnOpenHelpFile(ByVal sender As System.Object, ByVal e As System.EventArgs)
Try
If My.Computer.FileSystem.FileExists(AppPaths2.strWorkDir & "/ActiveReport.pdf") = True Then
Dim oFrm As System.Diagnostics.Process = System.Diagnostics.Process.Start(AppPaths2.strWorkDir & "/ActiveReport.pdf")
Else
SessionState.Clean()
If My.Computer.FileSystem.FileExists(AppPaths2.strWorkDir & "/ActiveReport.pdf") = True Then
Dim oFrm As System.Diagnostics.Process = System.Diagnostics.Process.Start(AppPaths2.strWorkDir & "/ActiveReport.pdf")
End If
End If
Catch ex As Exception
End Try
End Sub
#End Region
End Class

Public Class Global_Object

End Class
#Region "ListView Interface"
''' <summary>
''' Meant to be assigned as a ListView sorter. Each comparison reads the SortColumn sub-item of both
''' rows, so every row must have at least that many sub-items.
''' </summary>
Public Class ShortListView
    Implements System.Collections.IComparer

    Public Enum ColumnDataType    '데이터형 Enum값 설정
        LCInteger
        LCDate
        LCString
    End Enum

    ''' <summary>
    ''' Zero selects the first column until SortColumn is set.
    ''' </summary>
    Private col As Integer = 0    '정렬 기준 컬럼
    Private _order As System.Windows.Forms.SortOrder = System.Windows.Forms.SortOrder.None '오름차순 or 내림차순
    Private objCompare As New CaseInsensitiveComparer
    ''' <summary>
    ''' The default of 0 maps to LCInteger, the first enum member, so numeric sorting applies until
    ''' SortDataType is set.
    ''' </summary>
    Private nDataType As Integer

    Public Function Compare(ByVal x As [Object], ByVal y As [Object]) As Integer Implements System.Collections.IComparer.Compare

        '변환
        Dim lvX As ListViewItem = CType(x, ListViewItem)
        Dim lvY As ListViewItem = CType(y, ListViewItem)

        '기본 리턴값: 0
        Dim returnValue As Integer = 0

        Select Case CType(nDataType, ColumnDataType)

            '문자열로 비교
            Case ColumnDataType.LCString
                ' CaseInsensitiveComparer treats "abc" and "ABC" as equal. With SortOrder.None
                ' every pair compares equal, so no reordering happens.
                Dim i As Integer = objCompare.Compare(CType(lvX, ListViewItem).SubItems(col).Text, CType(lvY, ListViewItem).SubItems(col).Text)
                If _order = System.Windows.Forms.SortOrder.Ascending Then
                    returnValue = i
                ElseIf _order = System.Windows.Forms.SortOrder.Descending Then
                    returnValue = 0 - i
                Else
                    returnValue = 0
                End If

                '숫자로 비교
            Case ColumnDataType.LCInteger
                ' Val reads only the leading numeric part, so "12kg" compares as 12 and
                ' non-numeric text as 0. With SortOrder.None neither branch runs and 0 is
                ' returned.
                Dim strX As String = CType(lvX, ListViewItem).SubItems(col).Text
                Dim strY As String = CType(lvY, ListViewItem).SubItems(col).Text
                If _order = System.Windows.Forms.SortOrder.Ascending Then
                    If Val(strX) > Val(strY) Then
                        returnValue = 1
                    ElseIf Val(strX) < Val(strY) Then
                        returnValue = -1
                    Else
                        returnValue = 0
                    End If
                ElseIf _order = System.Windows.Forms.SortOrder.Descending Then
                    If Val(strX) < Val(strY) Then
                        returnValue = 1
                    ElseIf Val(strX) > Val(strY) Then
                        returnValue = -1
                    Else
                        returnValue = 0
                    End If
                End If
            Case ColumnDataType.LCDate
                ' Expects text laid out as dd?mm?yyyy and rebuilds it as yyyymmdd. For example,
                ' "25/12/2023" becomes 20231225, which fits in an Integer and sorts
                ' chronologically.
                Dim intX As Double = Val(Right(CType(lvX, ListViewItem).SubItems(col).Text, 4) & Mid(CType(lvX, ListViewItem).SubItems(col).Text, 4, 2) & Left(CType(lvX, ListViewItem).SubItems(col).Text, 2))
                Dim intY As Double = Val(Right(CType(lvY, ListViewItem).SubItems(col).Text, 4) & Mid(CType(lvY, ListViewItem).SubItems(col).Text, 4, 2) & Left(CType(lvY, ListViewItem).SubItems(col).Text, 2))
                If _order = System.Windows.Forms.SortOrder.Ascending Then
                    If CInt(intX) > CInt(intY) Then
                        returnValue = 1
                    ElseIf CInt(intX) < CInt(intY) Then
                        returnValue = -1
                    Else
                        returnValue = 0
                    End If
                ElseIf _order = System.Windows.Forms.SortOrder.Descending Then
                    If CInt(intX) < CInt(intY) Then
                        returnValue = 1
                    ElseIf CInt(intX) > CInt(intY) Then
                        returnValue = -1
                    Else
                        returnValue = 0
                    End If
                End If

        End Select

        '리턴
        Return returnValue

    End Function

#Region "속성"

    '정렬 기준 컬럼
    Public Property SortColumn() As Integer
        Get
            Return col
        End Get
        Set(ByVal Value As Integer)
            col = Value
        End Set
    End Property

    '오름차순, 내림차순
    Public Property Order() As System.Windows.Forms.SortOrder
        Get
            Return _order
        End Get
        Set(ByVal Value As System.Windows.Forms.SortOrder)
            _order = Value
        End Set
    End Property


    '정렬 데이터형
    Public Property SortDataType() As ColumnDataType
        Get
            Return CType(nDataType, ColumnDataType)
        End Get
        Set(ByVal Value As ColumnDataType)
            nDataType = CType(Value, Integer)
        End Set
    End Property

#End Region

#Region "함수"


    '리스트뷰 속성 설정
    Public Sub SetProperty(ByRef lv As ListView)
        ' A clickable header style lets column clicks reach the form, where they can drive
        ' SortColumn and Order. Details view is needed for sub-items to show as columns.
        With lv
            .View = View.Details
            .GridLines = True
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True
        End With
    End Sub

    '디폴트 정렬 설정
    Public Sub SetTypeOrderColumn(ByRef LVS As ShortListView)
        ' This changes the comparer passed in, not this instance. It sets integer sorting on the
        ' third column (index 2) and leaves Order untouched. While Order stays None, Compare still
        ' returns 0 for every pair.
        LVS.SortDataType = ColumnDataType.LCInteger
        LVS.SortColumn = 2
    End Sub

#End Region

End Class
#End Region 'ListView Interface
