''' <summary>The period checks ApplyPeriodSelection makes on the sections of the tree.</summary>
Partial Public Class frm_GenerateXml2012_14

    ''' <summary>True when the section's period attribute is the half-yearly report type (combo index 1).</summary>
    Private Function getSuperP(ByVal attribute As Double) As Boolean
        Return attribute = gc_Type_Halfy
    End Function

    ''' <summary>True when the section's period attribute is the abridged report type.</summary>
    Private Function getSuperP2(ByVal attribute As Double) As Boolean
        Return attribute = gc_Type_Abvd
    End Function

End Class
