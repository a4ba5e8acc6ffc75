Namespace Global.App
    ''' <summary>Whether a search goes by name or by code.</summary>
    Public Enum enmSearchNameOrCode
        NAME
        CODE
    End Enum
End Namespace
