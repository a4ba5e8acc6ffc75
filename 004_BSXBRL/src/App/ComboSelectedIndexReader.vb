Namespace Global.App
    Public NotInheritable Class ComboSelectedIndexReader
        ''' <summary>
        ''' Reads SelectedIndex by late binding and converts it to Integer. GetIndex, GetValue,
        ''' GetListIndex and GetComboValue return exactly this.
        ''' </summary>
        Public Shared Function GetSelectedIndex(combo As Object) As Integer
            Return combo.SelectedIndex
        End Function
        Public Shared Function GetIndex(combo As Object) As Integer
            Return combo.SelectedIndex
        End Function
        Public Shared Function GetValue(combo As Object) As Integer
            Return combo.SelectedIndex
        End Function
        ''' <summary>
        ''' Returns Text, not an index, converted to String at run time; GetComboText is identical.
        ''' </summary>
        Public Shared Function GetText(combo As Object) As String
            Return combo.Text
        End Function
        Public Shared Function GetListIndex(combo As Object) As Integer
            Return combo.SelectedIndex
        End Function
        Public Shared Function GetComboText(combo As Object) As String
            Return combo.Text
        End Function
        Public Shared Function GetComboValue(combo As Object) As Integer
            Return combo.SelectedIndex
        End Function
        ''' <summary>
        ''' Reads a Header member and returns it untyped. The object must have a Header member, or
        ''' the late-bound call throws MissingMemberException.
        ''' </summary>
        Public Shared Function GetWebComboHeader(combo As Object) As Object
            Return combo.Header
        End Function
    End Class
End Namespace
