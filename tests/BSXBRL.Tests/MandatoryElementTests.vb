Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The list of mandatory elements the Word screen opens (issue 15).</summary>
Public Class MandatoryElementTests
    <Fact>
    Public Sub MandatoryListShowsEachElementAndMarksTheMandatedOnes()
        Dim t As New DataTable
        t.Columns.Add("ElementName") : t.Columns.Add("FormulaArgment")
        t.Rows.Add("102", "Assets " & ConstString.XBRLElementQuanlity)
        t.Rows.Add("101", "Revenue " & ConstString.XBRLElementMandate)
        Using f As New Frm_WhetherMandatory()
            Using New DialogCloser(f)
                f.GetMandateList(t.DefaultView)
            End Using
            Dim items = CType(f.Controls.Find("Lst_Mandatory", True)(0), ListView).Items
            Assert.Equal(2, items.Count)
            ' An element with only the quality marker has no third column; the mandated one after it
            ' is still coloured.
            Assert.Equal(2, items(0).SubItems.Count)
            Assert.Equal("Revenue", items(1).SubItems(1).Text)
            Assert.Equal(Drawing.Color.Coral, items(1).SubItems(0).ForeColor)
        End Using
    End Sub
End Class
