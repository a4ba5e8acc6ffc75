''' <summary>The label language of Frm_CustomCalSchema's schema rows.</summary>
Partial Public Module Common
    ''' <summary>The two-letter language code labels are written in: the current culture's.</summary>
    Public Function getLangCode(ByVal label As String) As String
        Return Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
    End Function
End Module
