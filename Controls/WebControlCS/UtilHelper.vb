Imports System.Text.RegularExpressions

Namespace WebControlCS
    ''' <summary>
    ''' Shared helpers of the suite: dates kept in the databases as numbers (yyyyMMdd, yyyyMMddHHmmss),
    ''' HTML to text, XPath literals, list view colours and small control setters.
    ''' </summary>
    Public Class UtilHelper

        ''' <summary>Names of the structure tables.</summary>
        Public Class eStructTable
            Public Const PeriodMaster As String = "PeriodMaster"
        End Class

        Public Class eMessage
            Public Const UnableToInsert As String = "Unable to insert the record. "
            Public Const UnableToReplace As String = "Unable to replace the record. "
        End Class

        ''' <summary>The industry taxonomies, in their usual order.</summary>
        Public Enum Industry_Type
            Commercial_Industrial = 1
            Banking = 2
            NBFC = 3
            Insurance = 4
            Power = 5
        End Enum

        Public Shared Function DateToNumber(ByVal value As Object) As Decimal
            Return CDec(CDate(value).ToString("yyyyMMdd"))
        End Function

        Public Shared Function DateTimeToNumber(ByVal value As Object) As Decimal
            Return CDec(CDate(value).ToString("yyyyMMddHHmmss"))
        End Function

        Public Shared Function NumberToDate(ByVal value As Object) As Date
            Dim s As String = CStr(value).Trim()
            Dim i As Integer = s.IndexOfAny(New Char() {"."c, ","c})
            If i >= 0 Then s = s.Substring(0, i)
            If s.Length > 8 Then s = s.Substring(0, 8)
            Return Date.ParseExact(s, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Shared Function NumberToDateTime(ByVal value As Object) As Date
            Dim s As String = CStr(value).Trim()
            If s.Length <= 8 Then Return NumberToDate(s)
            Return Date.ParseExact(s.PadRight(14, "0"c).Substring(0, 14), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A date from a yyyyMMdd number or from a date value or text.</summary>
        Public Shared Function ConvertToDate(ByVal value As Object) As Date
            Dim s As String = CStr(value).Trim()
            If Regex.IsMatch(s, "^\d{8}(\d{6})?$") Then Return NumberToDateTime(s)
            Return CDate(value)
        End Function

        Public Shared Function IsNumeric(ByVal value As String) As Boolean
            Dim d As Double
            Return Double.TryParse(value, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d)
        End Function

        ''' <summary>The text as an XPath string literal, quotes included.</summary>
        Public Shared Function EncaseXpathString(ByVal value As String) As String
            If Not value.Contains("'") Then Return "'" & value & "'"
            If Not value.Contains("""") Then Return """" & value & """"
            Return "concat('" & value.Replace("'", "',""'"",'") & "')"
        End Function

        ''' <summary>The child nodes of an XML node, or the Children of a taxonomy node.</summary>
        Public Shared Function GetChildNodes(ByVal node As Object) As IList
            If node Is Nothing Then Return Nothing
            If TypeOf node Is Xml.XmlNode Then Return CType(node, Xml.XmlNode).ChildNodes.Cast(Of Object).ToList()
            Return CType(node.Children, IList)
        End Function

        Public Shared Function StripTags(ByVal html As String) As String
            Return Regex.Replace(If(html, ""), "<[^>]*>", "")
        End Function

        Public Shared Function RemoveTags(ByVal html As String) As String
            Return StripTags(html)
        End Function

        ''' <summary>Plain text of an HTML fragment: tags out, line breaks kept, entities decoded.</summary>
        Public Shared Function GetHtmlPlainText(ByVal html As String) As String
            Dim s As String = Regex.Replace(If(html, ""), "<(br|/p|/div|/tr)\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
            Return Net.WebUtility.HtmlDecode(StripTags(s))
        End Function

        ''' <summary>Plain text as an unformatted HTML fragment for an XBRL text block.</summary>
        Public Shared Function generatehtmlforxbrlUnFormated(ByVal text As String) As String
            Return Net.WebUtility.HtmlEncode(If(text, "")).Replace(vbCrLf, "<br/>").Replace(vbLf, "<br/>")
        End Function

        ''' <summary>The file name of a path or address.</summary>
        Public Shared Function MapPathPhysic(ByVal path As String) As String
            Return IO.Path.GetFileName(If(path, "").Replace("/", "\").Replace("\", IO.Path.DirectorySeparatorChar))
        End Function

        ''' <summary>Paints the rows of a list view in two alternating colours.</summary>
        Public Shared Sub SetLVRowColors(ByVal list As ListView)
            For Each item As ListViewItem In list.Items
                item.BackColor = If(item.Index Mod 2 = 0, Color.White, Color.AliceBlue)
            Next
        End Sub

        ''' <summary>The checked state of a check box or radio button, else the control's text as True/False.</summary>
        Public Shared Function getValue(ByVal ctrl As Control) As Boolean
            If TypeOf ctrl Is CheckBox Then Return CType(ctrl, CheckBox).Checked
            If TypeOf ctrl Is RadioButton Then Return CType(ctrl, RadioButton).Checked
            Return CBool(ctrl.Text)
        End Function

        Public Shared Sub setText(ByVal ctrl As Control, ByVal text As String)
            ctrl.Text = text
        End Sub

        ''' <summary>The taxonomy's element table after parsing: counts the entries that hold an element.</summary>
        Public Shared Function ParseTx(ByVal table As Hashtable) As Integer
            If table Is Nothing Then Return 0
            Return table.Values.Cast(Of Object)().Count(Function(v) v IsNot Nothing)
        End Function

        Public Shared Sub setenable(ByVal ctrl As Control, ByVal enabled As Boolean)
            ctrl.Enabled = enabled
        End Sub

        Public Shared Sub setreadonly(ByVal ctrl As Control, ByVal value As Boolean)
            If TypeOf ctrl Is TextBoxBase Then CType(ctrl, TextBoxBase).ReadOnly = value Else ctrl.Enabled = Not value
        End Sub

        ''' <summary>Makes the text box active and shows the given text in it, caret at the end.</summary>
        Public Shared Sub setActivechangetext(ByVal ctrl As Control, ByVal text As String)
            ctrl.Text = text
            ctrl.Focus()
            If TypeOf ctrl Is TextBoxBase Then CType(ctrl, TextBoxBase).SelectionStart = ctrl.Text.Length
        End Sub
    End Class
End Namespace
