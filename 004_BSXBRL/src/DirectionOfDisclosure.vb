''' <summary>frm_CompanyMas.15.vb: which year's figures are disclosed; frm_Main offers the previous-year import only at 0.</summary>
Public Enum DirectionOfDisclosure
    Current = 0
    Previous = 1
End Enum
