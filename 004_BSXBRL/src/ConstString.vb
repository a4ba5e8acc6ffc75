''' <summary>
''' Markers a formula argument carries to say its element is mandatory; each is its own name, as
''' no other code gives their text.
''' </summary>
Public NotInheritable Class ConstString
    Public Const XBRLElementMandate As String = "XBRLElementMandate"
    Public Const XBRLElementMandateORTable As String = "XBRLElementMandateORTable"
    Public Const XBRLElementMandateStr As String = "XBRLElementMandateStr"
    Public Const XBRLElementQuanlity As String = "XBRLElementQuanlity"
End Class
