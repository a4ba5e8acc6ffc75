''' <summary>
''' The rounding types frm_DesignReport stores in AppSettings.IndentLevel. The code shows no value
''' for them, so they keep their declaration order.
''' </summary>
Public Enum TYPES
    [cInt]
    [cLng]
    cWhole
    cThousands
End Enum
