''' <summary>
''' Groups public Color fields for three states, normal, focus and pressed, where each state has a
''' high and low background, a high and low shine, four border sides and a text color, plus one glow
''' color shared by all states. The base class assigns nothing, so its fields keep the Color default
''' until a subclass constructor fills them. CalmCyan and DiamondRed each set every field once in
''' their constructor, and any caller may still overwrite a field afterwards.
''' </summary>
Public Class ColorSet
    Public BackgroundHigh As Color
    Public BackgroundLow As Color

    Public ShineHigh As Color
    Public ShineLow As Color

    Public BorderLeft As Color
    Public BorderRight As Color
    Public BorderTop As Color
    Public BorderBottom As Color
    Public TextColor As Color

    Public BackgroundHighFocus As Color
    Public BackgroundLowFocus As Color
    Public ShineHighFocus As Color
    Public ShineLowFocus As Color

    Public BorderLeftFocus As Color
    Public BorderRightFocus As Color
    Public BorderTopFocus As Color
    Public BorderBottomFocus As Color
    Public TextColorFocus As Color

    Public BackgroundHighPressed As Color
    Public BackgroundLowPressed As Color

    Public ShineHighPressed As Color
    Public ShineLowPressed As Color

    Public BorderLeftPressed As Color
    Public BorderRightPressed As Color
    Public BorderTopPressed As Color
    Public BorderBottomPressed As Color
    Public TextColorPressed As Color

    ''' <summary>
    ''' GlowCenter is the only color with no Focus or Pressed counterpart, so one value serves every
    ''' state.
    ''' </summary>
    Public GlowCenter As Color
End Class

''' <summary>
''' Pale cyan palette where focus darkens the backgrounds slightly and pressed moves to grayer blue
''' tones such as 151, 177, 197.
''' </summary>
Public Class CalmCyan
    Inherits ColorSet
    Public Sub New()
        BackgroundHigh = Color.FromArgb(209, 239, 247)
        BackgroundLow = Color.FromArgb(198, 235, 244)
        ShineHigh = Color.FromArgb(215, 241, 248)
        ShineLow = Color.FromArgb(209, 239, 247)

        ' FromArgb with an alpha and a base color keeps black's RGB and sets alpha to 115 of 255,
        ' about 45 percent opaque, whereas the top border is solid black.
        BorderLeft = Color.FromArgb(115, Color.Black)
        BorderRight = Color.FromArgb(115, Color.Black)
        BorderTop = Color.Black
        BorderBottom = Color.FromArgb(112, 170, 180)
        TextColor = Color.Black

        BackgroundHighFocus = Color.FromArgb(190, 228, 241)
        BackgroundLowFocus = Color.FromArgb(165, 218, 236)
        ShineHighFocus = Color.FromArgb(191, 228, 243)
        ShineLowFocus = Color.FromArgb(134, 186, 200)

        BorderLeftFocus = Color.FromArgb(115, Color.Black)
        BorderRightFocus = Color.FromArgb(115, Color.Black)
        BorderTopFocus = Color.Black
        BorderBottomFocus = Color.FromArgb(84, 159, 180)
        TextColorFocus = Color.Black

        BackgroundHighPressed = Color.FromArgb(151, 177, 197)
        BackgroundLowPressed = Color.FromArgb(169, 194, 213)
        ShineHighPressed = Color.FromArgb(155, 180, 203)
        ShineLowPressed = Color.FromArgb(121, 145, 169)

        ' Pressed side borders drop alpha from 115 to 51, about 20 percent opaque, so they look
        ' lighter than in the other two states.
        BorderLeftPressed = Color.FromArgb(51, Color.Black)
        BorderRightPressed = Color.FromArgb(51, Color.Black)
        BorderTopPressed = Color.Black
        BorderBottomPressed = Color.FromArgb(59, 90, 125)
        TextColorPressed = Color.Black

        ' With four arguments alpha comes first: alpha 150 over RGB 212, 244, 248 makes the glow
        ' about 59 percent opaque, while the three-argument colors above are fully opaque.
        GlowCenter = Color.FromArgb(150, 212, 244, 248)
    End Sub
End Class

''' <summary>
''' Same layout and border alphas as CalmCyan with pale red tones; text stays black in every state.
''' </summary>
Public Class DiamondRed
    Inherits ColorSet

    Public Sub New()
        BackgroundHigh = Color.FromArgb(255, 233, 233)
        BackgroundLow = Color.FromArgb(255, 230, 230)
        ShineHigh = Color.FromArgb(255, 233, 233)
        ShineLow = Color.FromArgb(255, 230, 230)

        BorderLeft = Color.FromArgb(115, Color.Black)
        BorderRight = Color.FromArgb(115, Color.Black)
        BorderTop = Color.Black
        BorderBottom = Color.FromArgb(160, 70, 70)
        TextColor = Color.Black

        BackgroundHighFocus = Color.FromArgb(255, 223, 223)
        BackgroundLowFocus = Color.FromArgb(255, 212, 212)
        ShineHighFocus = Color.FromArgb(255, 223, 223)
        ShineLowFocus = Color.FromArgb(255, 215, 215)

        BorderLeftFocus = Color.FromArgb(115, Color.Black)
        BorderRightFocus = Color.FromArgb(115, Color.Black)
        BorderTopFocus = Color.Black
        BorderBottomFocus = Color.FromArgb(175, 100, 100)
        TextColorFocus = Color.Black

        BackgroundHighPressed = Color.FromArgb(227, 157, 157)
        BackgroundLowPressed = Color.FromArgb(237, 181, 181)
        ShineHighPressed = Color.FromArgb(230, 165, 165)
        ShineLowPressed = Color.FromArgb(200, 131, 131)

        BorderLeftPressed = Color.FromArgb(51, Color.Black)
        BorderRightPressed = Color.FromArgb(51, Color.Black)
        BorderTopPressed = Color.Black
        BorderBottomPressed = Color.FromArgb(159, 75, 75)
        TextColorPressed = Color.Black

        ' The glow uses the same alpha of 150 as CalmCyan, over a light pink RGB of 255, 201, 201.
        GlowCenter = Color.FromArgb(150, 255, 201, 201)
    End Sub

End Class
