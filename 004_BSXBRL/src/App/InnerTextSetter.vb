Namespace Global.App
    Public NotInheritable Class InnerTextSetter
        ''' <summary>
        ''' On an XML element, setting InnerText replaces all child nodes with one text node and
        ''' escapes any markup characters in the text.
        ''' </summary>
        Public Shared Sub SetInnerText(element As Object, text As Object)
            element.InnerText = text
        End Sub
    End Class
End Namespace
