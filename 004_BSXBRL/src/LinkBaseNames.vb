''' <summary>
''' Table, column and role key names Frm_MandatoryElement reads the link base by. cTabConstants is
''' the "Constants" table the same form also names literally; every other name is its own.
''' </summary>
Public Module LinkBaseNames
    Public Const cTabConstants As String = "Constants"
    Public Const cLabel As String = "Label"
    Public Const cName As String = "Name"
    Public Const cID As String = "ID"
    Public Const cAdd As String = "Add"
    Public Const cRDor As String = "RDor"
    Public Const cDataType As String = "DataType"
    Public Const cXBRLTablePatternType As String = "XBRLTablePatternType"
    Public Const cDocument As String = "Document"
    Public Const cDEI As String = "DEI"
    Public Const cSoCe As String = "SoCe"
    Public Const cSoCl As String = "SoCl"
    Public Const cSoCOtherComp As String = "SoCOtherComp"
    Public Const cSoNiAccount As String = "SoNiAccount"
    Public Const cSoFP As String = "SoFP"
    Public Const cSoF As String = "SoF"
    Public Const cSoCFDi As String = "SoCFDi"
    Public Const cSoCFIn As String = "SoCFIn"
    Public Const cSoCFOp As String = "SoCFOp"
    Public Const cSoCFo As String = "SoCFo"
    Public Const cSodtWTaxation As String = "SodtWTaxation"
    Public Const cSoNIBeforeAppointOfL As String = "SoNIBeforeAppointOfL"
End Module
