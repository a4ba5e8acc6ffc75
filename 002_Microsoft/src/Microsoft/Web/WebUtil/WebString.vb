Namespace Microsoft.Web.WebUtil
    ''' <summary>Case formats a WebTextBox applies to its text.</summary>
    Public Class WebString
        Public Enum StringCase
            None = 0
            UpperCase = 1
            All_Uppercase = 1
            Text = 2
        End Enum

        Public Function ConvertCase(ByVal text As String, ByVal format As StringCase) As String
            ' Only value 1 (UpperCase, also named All_Uppercase) changes the text; None, Text and
            ' any other value return it unchanged.
            If format = StringCase.UpperCase Then Return UCase(text)
            Return text
        End Function
    End Class
End Namespace
