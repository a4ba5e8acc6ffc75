''' <summary>
''' Named integer constants from Zero to Hundred, each equal to its number.
''' </summary>
Public Enum Numbers
    Zero = 0
    one = 1
    Two = 2
    Three = 3
    Hundred = 100
End Enum
