''' <summary>
''' Zero-padding patterns: "00" turns 5 into "05", and "0000" pads years.
''' </summary>
Module NumberFormats
    Public Const NUMBER_FORMAT_TWO_DIGITS As String = "00"
    Public Const NUMBER_FORMAT_YEAR As String = "0000"
End Module
