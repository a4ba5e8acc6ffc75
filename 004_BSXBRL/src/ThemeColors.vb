' The theme palette. Its colour values are not part of the source: every colour here is
' Color.Empty, which leaves a control at its default colour; the "blackish" text brush is black.

Public Module ThemePalette
    Public Function AA() As Color
        Return Color.Empty
    End Function
    Public Function AB() As Color
        Return Color.Empty
    End Function
    Public Function AC() As Color
        Return Color.Empty
    End Function
    Public Function ER() As Color
        Return Color.Empty
    End Function
    Public Function EY() As Color
        Return Color.Empty
    End Function
    Public Function FC() As Color
        Return Color.Empty
    End Function
    Public Function FD() As Color
        Return Color.Empty
    End Function
    Public Function FE() As Color
        Return Color.Empty
    End Function
    Public Function FF() As Color
        Return Color.Empty
    End Function
    Public Function FG() As Color
        Return Color.Empty
    End Function
End Module

Public NotInheritable Class GlobalColors
    Public Shared ReadOnly FD As Color = Color.Empty
End Class

Public NotInheritable Class EX_Colors_AND_BG_Color
    Public Shared ReadOnly abc As Color = Color.Empty
    Public Shared ReadOnly TabBackColor As Color = Color.Empty
End Class

Public NotInheritable Class EX_UI_Color
    Public Shared ReadOnly FromRGB As Color = Color.Empty
    Public Shared Function Elrira() As Color
        Return Color.Empty
    End Function
End Class

Public NotInheritable Class EX_RGB
    Public Shared Function ACD_Blackish() As Brush
        Return Brushes.Black
    End Function
End Class
