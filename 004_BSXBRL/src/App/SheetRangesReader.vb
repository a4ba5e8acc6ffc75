Namespace Global.App
    Public NotInheritable Class SheetRangesReader
        ''' <summary>
        ''' All four methods return the same Ranges member of the sheet; GetStartPosition and Create
        ''' neither compute a position nor build anything new.
        ''' </summary>
        Public Shared Function GetRanges(sheet)
            Return sheet.Ranges
        End Function
        Public Shared Function GetRangeSource(sheet)
            Return sheet.Ranges
        End Function
        Public Shared Function GetStartPosition(sheet)
            Return sheet.Ranges
        End Function
        Public Shared Function Create(sheet)
            Return sheet.Ranges
        End Function
    End Class
End Namespace
