' Looks up a company's directors on a fixed public search page in the form's embedded browser and
' hands them to DirectorListForm. The caller must set the company identifier with SendOption
' before the form loads, because loading starts the search at once. SearchDirectors navigates to
' the page, types the identifier in, clicks search and waits for the results. GetDirectiors turns
' each result row into a DirectorRecord held in objdict. Get_Data copies those records into the
' list form's grid, passes it a row-to-designation table, then hides this form and shows that one.
Imports BSXBRL
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports mshtml
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.Net.Security
Namespace Global.FENTELOR
Public Class Frm_Browser
    Dim frm_wait As frm_wait
    Dim MyDocPath As String

    Dim ox As HTMLDocument

    Dim oInput As HTMLInputElement
    Dim ohouse As mshtml.HTMLAnchorElement
    Dim myProcess As System.Diagnostics.Process

    Const i = 4
    ''' <summary>
    ''' Company identifier typed into the page's companyCIN field. It holds whatever SendOption last
    ''' set, or Nothing if SendOption was never called.
    ''' </summary>
    Dim tmpComp As String
    ''' <summary>
    ''' DirectorRecord objects in the order their rows appear in the result table; Get_Data reads
    ''' them in that order.
    ''' </summary>
    Dim objdict As New ArrayList

    ''' <summary>
    ''' Rebuilt by each Get_Data call. It maps each grid row index to that row's designation text.
    ''' </summary>
    Dim _money As Collections.Hashtable
    Public Sub SendOption(CompCIN As String)
        tmpComp = CompCIN
    End Sub
    Private Sub Frm_Browser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SearchDirectors()
    End Sub
    Private Sub SearchDirectors()

        Try
            MyDocPath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Catch ex As Exception


        End Try

        Try
            webBrowser1.Navigate("https://www.mca.gov.in/mcafoportal/mgtOtherDirMapSrch.do?directory.din=&directory.name=&go.x=56&go.y=9&companyName=&directory.pan=&companyCIN=&directorId=")
            ' Navigate returns before the page has loaded, so messages are pumped until the
            ' browser is idle and its state is Complete. Navigation errors are ignored here and
            ' surface in the next block instead.
            While webBrowser1.IsBusy Or webBrowser1.ReadyState <> WebBrowserReadyState.Complete
                Application.DoEvents()
            End While

        Catch ex As Exception

        End Try

        Try
            ox = CType(webBrowser1.Document.DomDocument, HTMLDocument)
            ' Takes the first element named companyCIN. If the page has no such field, the next
            ' lines throw and the handler below reports it.
            oInput = CType(ox.getElementsByName("companyCIN").item(, 0), HTMLInputElement)
            oInput.value = tmpComp
            ohouse = CType(ox.getElementById("btn-search"), HTMLAnchorElement)
            ohouse.click()
            Application.DoEvents()
            Dim clickTime As Date = Now
            ' The click loads a new document asynchronously. This loop waits until the browser's
            ' document is no longer the one held in ox, giving up after 30 seconds; the next loop
            ' then waits for that page to finish loading.
            While (webBrowser1.Document Is Nothing OrElse webBrowser1.Document.DomDocument Is ox) AndAlso Now < clickTime.AddSeconds(30)
                Application.DoEvents()
            End While


            While webBrowser1.IsBusy Or webBrowser1.ReadyState <> WebBrowserReadyState.Complete
                Application.DoEvents()
            End While
            ox = CType(webBrowser1.Document.DomDocument, HTMLDocument)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Any failure finding the field or button, or reading the result page, ends the search
            ' with a message, and no list is shown.
            Exit Sub
        End Try

        GetDirectiors()
        Get_Data()

    End Sub
    Private Sub GetDirectiors()

        Try

            ' A missing table or a bad row ends reading with a message and keeps the
            ' directors found so far.
            Dim tb = CType(ox.getElementsByName("maca-director-list").item(0), HTMLTable)
            ' ix starts at 5 and grows by 2, so it equals 7 only on the first row, which is
            ' skipped. Later rows give 9, 11 and so on.
            Dim ix As Integer = 5
            For Each row As HTMLTableRow In tb.rows
                ix = ix + 2
                If ix = 7 Then

                    Continue For
                End If

                Dim dd As New DirectorRecord
                ' The array has eight slots (0 to 7). Cell 0 is never stored, and a row with more
                ' than eight cells keeps only the first eight.
                Dim listCell As String() = New String(7) {}
                Dim i = 0
                For Each cell As HTMLTableCell In row.cells
                    If i > 7 Then Exit For

                    listCell(i) = cell.innerText


                    i = i + 1
                Next

                dd.Din_Dpin_Pan = listCell(1)
                dd.FullName = listCell(2)
                dd.PRESENTRESIDENTIALADDRESS = listCell(3)
                dd.DESIGNATION = listCell(4)
                dd.DateOfAppointment = listCell(5)
                dd.Is_DSC_Registered = listCell(6)
                dd.Expiry_Date_of_DSC = listCell(7)
                AddtoArraylist(dd)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    Sub AddtoArraylist(ByVal obj As DirectorRecord)
        Dim i = objdict.Add(obj)

        obj = New DirectorRecord
    End Sub


    Private Sub Get_Data()
        DirectorListForm.gdv_DirList.Rows.Clear()
        _money = New Hashtable()


        Dim cc = New DirectorRecord
        Dim ienum = objdict.GetEnumerator
        Dim total = 0
        Do While ienum.MoveNext
            cc = ienum.Current

            Dim temprow As Integer = DirectorListForm.gdv_DirList.Rows.Add


            ' Writing through total works because the grid was cleared above, so the row just
            ' added has index total. With three records, rows 0, 1 and 2 are filled.
            DirectorListForm.gdv_DirList.Rows(total).Cells(0).Value = cc.Din_Dpin_Pan
            DirectorListForm.gdv_DirList.Rows(total).Cells(1).Value = cc.FullName
            DirectorListForm.gdv_DirList.Rows(total).Cells(2).Value = cc.PRESENTRESIDENTIALADDRESS
            DirectorListForm.gdv_DirList.Rows(total).Cells(3).Value = CStr(cc.DESIGNATION)
            ' Keys run 0, 1, 2 and so on, so Hashtable.Add never meets a duplicate key.
            _money.Add(total, CStr(cc.DESIGNATION))
            DirectorListForm.gdv_DirList.Rows(total).Cells(4).Value = cc.DateOfAppointment
            DirectorListForm.gdv_DirList.Rows(total).Cells(5).Value = cc.Is_DSC_Registered
            DirectorListForm.gdv_DirList.Rows(total).Cells(6).Value = cc.Expiry_Date_of_DSC

            total = total + 1
        Loop

        Me.Hide()
        ' The designation table is handed over before the list form is shown.
        DirectorListForm.SendOption(_money)

        DirectorListForm.Show()
    End Sub
    Private Sub btn_import_Click(sender As Object, e As EventArgs) Handles btn_import.Click

    End Sub
End Class
End Namespace
