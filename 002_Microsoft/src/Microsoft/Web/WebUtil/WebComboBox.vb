Namespace Microsoft.Web.WebUtil
    ''' <summary>ComboBox carrying a balloon tooltip, like WebTextBox.</summary>
    Public Class WebComboBox
        Inherits ComboBox

        Public Property BaloonToolTip As CBalloonToolTip = New CBalloonToolTip()

        ''' <summary>The index-th value of the list the combo's Tag holds, with its text as Item2;
        ''' Nothing when the Tag holds no such entry (as WebTextBox.GetValue).</summary>
        Public Function GetValue(ByVal index As Integer) As Tuple(Of Object, String)
            Dim values As IList = TryCast(Me.Tag, IList)
            If values Is Nothing OrElse index < 0 OrElse index >= values.Count Then Return Nothing
            Return Tuple.Create(values(index), Me.Text)
        End Function
    End Class
End Namespace
