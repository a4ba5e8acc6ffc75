Namespace Microsoft.Web.WebUtil
    ' Two more designer properties the client's forms set on this text box.
    Partial Public Class WebTextBox
        Public Property Text_ As String
        ''' <summary>The text's alignment (TextAlign).</summary>
        Public Property Text_Align As HorizontalAlignment
            Get
                Return TextAlign
            End Get
            Set(ByVal value As HorizontalAlignment)
                TextAlign = value
            End Set
        End Property
    End Class
End Namespace
