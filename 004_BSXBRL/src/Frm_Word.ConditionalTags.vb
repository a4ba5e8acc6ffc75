''' <summary>
''' The node cells Frm_ConditionalTags writes a condition's heading and body into. The code shows
''' no value for them: each is its own name.
''' </summary>
Partial Public Class Frm_Word
    Public Const Col項目名_Option_齊藤追加 As String = "Col項目名_Option_齊藤追加"
    Public Const Col本文_Option_齊藤追加 As String = "Col本文_Option_齊藤追加"
End Class
