''' <summary>
''' The choice Frm_AddOrReplace leaves in AppSettings.ThemeIndex: add the entries, replace them, or
''' neither (cancelled).
''' </summary>
Public Enum SaveOption
    None
    Add
    Replace
End Enum
