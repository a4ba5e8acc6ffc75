Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The fixed-asset schedules (tangible and intangible assets) driven through their forms' own handlers.</summary>
Public Class FixedAssetsTests
    Private Shared Function Field(Of T)(ByVal form As Form, ByVal name As String) As T
        ' Designer controls are read as properties, with public and non-public both allowed.
        Return CType(form.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(form), T)
    End Function

    Private Shared Sub Click(ByVal button As Button)
        ' OnClick raises Click directly. PerformClick does nothing when the button cannot be
        ' selected, as on a form that is not shown.
        GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(button, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TangibleResetPastesTheTemplateWorkbookIntoSheet11100()
        ' The template lives in the application folder and is deleted in the Finally.
        Dim template As String = Path.Combine(AppGlobals.ApplicationPath, "Temp.xls")
        Dim book As New AxOWC11.AxSpreadsheet()
        book.ActiveSheet.Range("A1").Value = "Land"
        book.ActiveSheet.Range("B1").Value = 1200
        ' The template is saved as the sheet's XML, with "Land" in A1 and 1200 in B1.
        File.WriteAllText(template, book.XMLData)
        Try
            Using form As New Frm_TangibleAsstets(), closer As New DialogCloser(form)
                Dim sheet As AxOWC11.AxSpreadsheet = Field(Of AxOWC11.AxSpreadsheet)(form, "ExcelObj")
                ' The reset looks for a sheet named 11100, so the active sheet is renamed first.
                sheet.ActiveSheet.Name = "11100"
                Click(Field(Of Button)(form, "btn_Reset"))
                Assert.Equal("Land", CStr(sheet.Worksheets("11100").Range("B24").Value))
                ' A1 lands in B24 and B1 in C24, so the paste goes one column right and 23 rows
                ' down.
                Assert.Equal("1200", CStr(sheet.Worksheets("11100").Range("C24").Value))
            End Using
        Finally
            File.Delete(template)
        End Try
    End Sub

    <Fact>
    Public Sub FixedAssetsClickOnTheSheetSetsItsProtection()
        ' The form's designer fonts can't be made here: its three sheets are set on a bare instance.
        Dim form As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_FixedAssetsExcel))
        Dim sheet As New AxOWC11.AxSpreadsheet()
        For Each name As String In {"Excel_AI", "AxSpreadsheet1", "ExcelObj"}
            ' Only ExcelObj is hosted and checked; the other two sheets only keep the handler from
            ' hitting an unset property.
            GetType(frm_FixedAssetsExcel).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, If(name = "ExcelObj", sheet, New AxOWC11.AxSpreadsheet()))
        Next
        Using host As New Form()
            host.Controls.Add(sheet)
            ' The focus goes to the sheet itself, not to the stand-in's inner grid.
            sheet.Controls.Clear()
            host.Show()
            sheet.Focus()
            ' Protection is on before the click, so the assert shows the handler turned it off.
            sheet.ActiveSheet.Protection.Enabled = True
            ' A click passes no key arguments.
            GetType(frm_FixedAssetsExcel).GetMethod("HandleMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {sheet, Nothing})
            Assert.False(sheet.ActiveSheet.Protection.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FixedAssets2015SaveShowsTheErrorOfAGroupMissingFromTheAssetTable()
        ' The form holds WebTextBoxes, which can't be built here; the save reads the fields set below.
        Dim form As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(FrmfixedassetsL2015))
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(FrmfixedassetsL2015).GetProperty("WebCombo1", flags).SetValue(form, New WebControl.WebCombo())
        ' One empty row key with an Assets table that has no columns or rows, so the group lookup
        ' in the save fails.
        GetType(FrmfixedassetsL2015).GetField("RowList", flags).SetValue(form, New ArrayList From {""})
        Dim assets As New DataSet()
        assets.Tables.Add("Assets")
        GetType(FrmfixedassetsL2015).GetField("AssetDataSet", flags).SetValue(form, assets)
        Using closer As New DialogCloser()
            GetType(FrmfixedassetsL2015).GetMethod("SaveAssetsToServer", flags).Invoke(form, {New RemoteClass.RemoteServer()})
            ' Exactly one message means the save reports that failure once.
            Assert.Single(closer.Closed)
        End Using
    End Sub
End Class
