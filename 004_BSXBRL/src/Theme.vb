' Recolours Windows Forms controls from a six-colour palette, and draws owner-painted ListView
' headers, tab headers and a hexagon-patterned MDI background. BreakTheme is the single source of
' colours: every other method asks it for a palette, then writes those colours into control
' properties. ApplyThemeToForm, PreviewApplyThemeTo and ApplyThemeToSingleGroup are the entry
' points. They walk a control tree through ApplyThemeToGroup, which recurses into GroupBox, Panel
' and PictureBox children and hands every other control to a type-specific helper. Each control's
' Tag decides whether a helper touches it, and the rule differs between ApplyThemeToControl and
' the other helpers.
Imports System.Drawing.Drawing2D
Imports App

''' <summary>
''' Declares no fields, so results depend only on the arguments passed; each public method
''' recomputes its palette from BreakTheme on every call.
''' </summary>
Public Class Theme

    ''' <summary>
    ''' The declaration order fixes the underlying values: Windows is 0, Blue 1 and so on up to
    ''' NewCustom 8. DrawTab passes a plain Integer into BreakTheme, so inserting or reordering
    ''' members changes which palette a given number selects.
    ''' </summary>
    Public Enum ThemeOptions
        Windows
        Blue
        SeaGreen
        Gold
        Gray
        Red
        Brown
        Custom
        NewCustom
    End Enum

    ''' <summary>
    ''' Paints a two-colour linear gradient into a new bitmap the size of the control and sets it as
    ''' the BackgroundImage. The image reflects the size at call time only; this code does not
    ''' regenerate it when the control is resized. A zero width or height makes the Bitmap or brush
    ''' constructor throw.
    ''' </summary>
    Public Function ApplyGradient(ByRef ControlName As Control, Color1 As Color, Color2 As Color, Mode As LinearGradientMode)
        Dim B As Bitmap = New Bitmap(ControlName.Width, ControlName.Height)
        Dim G As Graphics = Graphics.FromImage(B)
        Dim r As Rectangle = New Rectangle(0, 0, ControlName.Width, ControlName.Height)
        Dim LGB As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(r, Color1, Color2, Mode)
        G.FillRectangle(LGB, r)
        ControlName.BackgroundImage = B
    End Function

    ''' <summary>
    ''' Themes a container for previewing without touching any form-level gradient panel. Group's
    ''' own BackColor is set to the lightest colour whatever its Tag. Its children then go through
    ''' the same dispatch that ApplyThemeToGroup uses, so nesting below the first level is handled
    ''' by that method.
    ''' </summary>
    Public Function PreviewApplyThemeTo(ByRef Group As Control, ThemeName As ThemeOptions)
        If Group IsNot Nothing Then
            Dim DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL As Color
            BreakTheme(ThemeName, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)

            Group.BackColor = LightestColor
            For Each CTL As Control In Group.Controls
                ' A tagged container gets the darkest ForeColor, but it is recursed into whether
                ' or not it is tagged. CStr(Nothing) compared with "" is False in VB, so an
                ' untagged container keeps its ForeColor.
                If TypeOf CTL Is GroupBox Or TypeOf CTL Is Panel Or TypeOf CTL Is PictureBox Then
                    If CStr(CTL.Tag) <> "" Then
                        CTL.ForeColor = DarkestColor
                    End If

                    ApplyThemeToGroup(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is Microsoft.Web.WebUtil.WebTextBox Then
                    ApplyThemeToWebTextBox(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is WebControl.WebCombo Then
                    ApplyThemeToWebComboBox(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is DateTimePicker Then
                    ApplyThemeToDTP(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is ListView Then
                    ApplyThemeToListView(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is TabControl Then
                    ApplyThemeToTabControl(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                Else
                    ApplyThemeToControl(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Same gradient-bitmap technique as ApplyGradient, typed to Form; the same size rules apply.
    ''' </summary>
    Public Sub ApplyGradientToForm(ByRef ControlName As Form, Color1 As Color, Color2 As Color, Mode As LinearGradientMode)
        Dim B As Bitmap = New Bitmap(ControlName.Width, ControlName.Height)
        Dim G As Graphics = Graphics.FromImage(B)
        Dim r As Rectangle = New Rectangle(0, 0, ControlName.Width, ControlName.Height)
        Dim LGB As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(r, Color1, Color2, Mode)
        G.FillRectangle(LGB, r)
        ControlName.BackgroundImage = B
    End Sub

    ''' <summary>
    ''' Handles leaf controls that no other helper claims, and only when Tag is empty. VB's string
    ''' comparison treats a Nothing Tag as equal to "", so controls with no Tag are themed and any
    ''' tagged control is left exactly as it is. Types not listed below, for example a plain
    ''' Control, fall through every branch unchanged.
    ''' </summary>
    Public Sub ApplyThemeToControl(ByRef CTL As Control, DarkestColor As Color, DarkColor As Color, MediumColor As Color, LightColor As Color, LightestColor As Color, HL As Color)
        If CTL.Tag = "" Then
            If TypeOf CTL Is TextBox Then
                CTL.BackColor = LightestColor
            ElseIf TypeOf CTL Is TabPage Then
                CTL.BackColor = LightestColor
            ElseIf TypeOf CTL Is Label Or TypeOf CTL Is RadioButton Or TypeOf CTL Is CheckBox Then
                If CTL.Tag = "" Then
                    CTL.ForeColor = DarkestColor
                End If

            ElseIf TypeOf CTL Is Button Then
                ' Buttons take their back colour from EX_UI_Color rather than from the palette, so
                ' only the text follows the theme.
                CTL.BackColor = EX_UI_Color.Elrira()
                CTL.ForeColor = DarkestColor
            ElseIf TypeOf CTL Is ComboBox Or TypeOf CTL Is CheckedListBox Or TypeOf CTL Is ListBox Or TypeOf CTL Is TreeView Then
                ' CheckedListBox derives from ListBox, so either check alone would match it;
                ' list-like controls share one fixed back colour and differ between themes only in
                ' text colour.
                CTL.BackColor = EX_Colors_AND_BG_Color.abc
                CTL.ForeColor = DarkestColor
            ElseIf TypeOf CTL Is MenuStripCustom Then

            End If
        End If

    End Sub

    ''' <summary>
    ''' Acts only on a tagged TabControl, the opposite of ApplyThemeToControl's rule. It does not
    ''' recurse, so pages inside a TabControl met during a group walk are not themed here.
    ''' </summary>
    Public Function ApplyThemeToTabControl(ByRef CTL As TabControl, DarkestColor As Color, DarkColor As Color, MediumColor As Color, LightColor As Color, LightestColor As Color, HL As Color)
        If CStr(CTL.Tag) <> "" Then
            CTL.ForeColor = DarkestColor
            CTL.BackColor = EX_Colors_AND_BG_Color.TabBackColor
        End If
    End Function

    ''' <summary>
    ''' Sets the two Enter and Leave colour pairs. The Enter pair uses the highlight colour with
    ''' darkest text, and the Leave pair uses the shared abc background with black text, so only the
    ''' Enter state varies by theme.
    ''' </summary>
    Public Function ApplyThemeToWebTextBox(ByRef CTL As Microsoft.Web.WebUtil.WebTextBox, DarkestColor As Color, DarkColor As Color, MediumColor As Color, LightColor As Color, LightestColor As Color, HL As Color)
        If CStr(CTL.Tag) <> "" Then
            CTL.LeaveColor = EX_Colors_AND_BG_Color.abc
            CTL.LeaveForeColor = Color.Black

            CTL.EnterColor = HL
            CTL.EnterForeColor = DarkestColor
        End If
    End Function

    ''' <summary>
    ''' Mirrors the WebTextBox helper and also sets BackColor to the Leave background, so the combo
    ''' starts out in its Leave colours.
    ''' </summary>
    Public Function ApplyThemeToWebComboBox(ByRef CTL As WebControl.WebCombo, DarkestColor As Color, DarkColor As Color, MediumColor As Color, LightColor As Color, LightestColor As Color, HL As Color)
        If CStr(CTL.Tag) <> "" Then
            CTL.BackColor = EX_Colors_AND_BG_Color.abc
            CTL.LeaveColor = EX_Colors_AND_BG_Color.abc
            CTL.LeaveForeColor = Color.Black

            CTL.EnterColor = HL
            CTL.EnterForeColor = DarkestColor
        End If
    End Function

    ''' <summary>
    ''' Only the drop-down calendar is recoloured: a highlight-coloured month grid and a title bar
    ''' in darkest with lightest text, which keeps the title readable in every palette.
    ''' </summary>
    Public Function ApplyThemeToDTP(ByRef CTL As DateTimePicker, DarkestColor As Color, DarkColor As Color, MediumColor As Color, LightColor As Color, LightestColor As Color, HL As Color)
        If CStr(CTL.Tag) <> "" Then
            CTL.CalendarMonthBackground = HL
            CTL.CalendarForeColor = DarkestColor
            CTL.CalendarTitleBackColor = DarkestColor
            CTL.CalendarTrailingForeColor = DarkestColor
            CTL.CalendarTitleForeColor = LightestColor
        End If
    End Function

    ''' <summary>
    ''' Tagged ListViews get darkest text on the shared abc background; header drawing is handled
    ''' separately by DrawList.
    ''' </summary>
    Public Function ApplyThemeToListView(ByRef CTL As ListView, DarkestColor As Color, DarkColor As Color, MediumColor As Color, LightColor As Color, LightestColor As Color, HL As Color)
        If CStr(CTL.Tag) <> "" Then
            CTL.ForeColor = DarkestColor
            CTL.BackColor = EX_Colors_AND_BG_Color.abc
        End If
    End Function

    ''' <param name="GroupName">Name of the group contained controls to color up</param>
    ''' <param name="ThemeName">Any Enumarated Theme names</param>
    Public Function ApplyThemeToSingleGroup(ByRef GroupName As Control, ThemeName As ThemeOptions)
        ' Colours are filled by BreakTheme through ByRef arguments, so these locals hold whatever
        ' it writes.
        Dim DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL As Color

        ' Only an untagged group receives the palette and its own lightest back colour.
        If GroupName.Tag = "" Then
            BreakTheme(ThemeName, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            GroupName.BackColor = LightestColor
        End If

        ' Children are walked even when the group itself was tagged.
        ApplyThemeToGroup(GroupName, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
    End Function

    ''' <summary>
    ''' Recursive worker shared by all three entry points. Each child is routed by type, and
    ''' GroupBox, Panel and PictureBox are descended into, so a Panel inside a GroupBox inside a
    ''' Panel is reached. The recursion stops at TabControl, which goes to ApplyThemeToTabControl,
    ''' and at any other type, which goes to a leaf helper.
    ''' </summary>
    Public Function ApplyThemeToGroup(ByRef Group As Control, DarkestColor As Color, DarkColor As Color, MediumColor As Color, LightColor As Color, LightestColor As Color, HL As Color)
        For Each CTL As Control In Group.Controls
            If TypeOf CTL Is GroupBox Or TypeOf CTL Is Panel Or TypeOf CTL Is PictureBox Then
                If CStr(CTL.Tag) <> "" Then
                    CTL.ForeColor = DarkestColor
                End If

                ' The same palette values are passed down unchanged, so every depth uses one
                ' palette.
                ApplyThemeToGroup(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            ElseIf TypeOf CTL Is Microsoft.Web.WebUtil.WebTextBox Then
                ApplyThemeToWebTextBox(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            ElseIf TypeOf CTL Is WebControl.WebCombo Then
                ApplyThemeToWebComboBox(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            ElseIf TypeOf CTL Is DateTimePicker Then
                ApplyThemeToDTP(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            ElseIf TypeOf CTL Is ListView Then
                ApplyThemeToListView(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            ElseIf TypeOf CTL Is TabControl Then
                ' Checked before the final Else so that a TabControl is not handled by
                ' ApplyThemeToControl's untagged rule.
                ApplyThemeToTabControl(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            Else
                ' TabPage reaches here when a TabControl is walked as a group by ApplyThemeToForm,
                ' which gives each untagged page the lightest back colour.
                ApplyThemeToControl(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
            End If
        Next
    End Function

    ''' <param name="FormName">Name of the Form contained controls to color up</param>
    ''' <param name="ThemeName">Any Enumarated Theme names</param>
    Public Function ApplyThemeToForm(ByRef FormName As Form, ThemeName As ThemeOptions)
        Dim DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL As Color

        Try
            ' Controls("WebGradientPanel1") returns Nothing when no such child exists. The
            ' property access that follows then throws, and the Catch logs it and moves on, as it
            ' does for a wrong control type or a Nothing FormName. Themeing below continues either
            ' way.
            Dim _gp As WebControlCS.RegionControl.WebGradientPanel = FormName.Controls("WebGradientPanel1")

            _gp.Gradient.Start = FG()
            _gp.Gradient.End = GlobalColors.FD
            _gp.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

        ' Guarded separately because the Try above swallows a Nothing form rather than stopping.
        If FormName IsNot Nothing Then
            BreakTheme(ThemeName, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)

            ' An untagged form gets the lightest back colour; a tagged one keeps its own.
            If FormName.Tag = "" Then
                FormName.BackColor = LightestColor
            End If

            ' Apply the theme properly
            For Each CTL As Control In FormName.Controls
                ' Top-level containers, now including TabControl, are recoloured regardless of
                ' Tag, unlike nested ones in ApplyThemeToGroup. A top-level TabControl is walked
                ' as a group, so its TabPages go through ApplyThemeToControl.
                If TypeOf CTL Is GroupBox Or TypeOf CTL Is Panel Or TypeOf CTL Is PictureBox Or TypeOf CTL Is TabControl Then

                    CTL.BackColor = EX_UI_Color.Elrira()
                    CTL.ForeColor = DarkestColor
                    ApplyThemeToGroup(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is Microsoft.Web.WebUtil.WebTextBox Then
                    ApplyThemeToWebTextBox(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is WebControl.WebCombo Then
                    ApplyThemeToWebComboBox(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is DateTimePicker Then
                    ApplyThemeToDTP(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                ElseIf TypeOf CTL Is ListView Then
                    ApplyThemeToListView(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                Else
                    ApplyThemeToControl(CTL, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HL)
                End If
            Next
        End If


    End Function

    ''' <summary>
    ''' by providing a theme name, the function will break it into colors
    ''' </summary>
    ''' <param name="ThemeName">Theme name to break</param>
    ''' <param name="DarkestColor">Darkest Color from the Theme Supplied</param>
    ''' <param name="DarkColor">Dark Color from the Theme Supplied</param>
    ''' <param name="MediumColor">Medium Color from the Theme Supplied</param>
    ''' <param name="LightColor">Light Color from the Theme Supplied</param>
    ''' <param name="LightestColor">Lightest Color from the Theme Supplied</param>
    ''' <param name="HighLightColor">High Light Color from the Theme Supplied</param>
    Public Function BreakTheme(ThemeName As ThemeOptions, ByRef DarkestColor As Color, ByRef DarkColor As Color, ByRef MediumColor As Color, ByRef LightColor As Color, ByRef LightestColor As Color, ByRef HighLightColor As Color)
        ' Writes all six outputs for each of the nine named themes. A value outside the enum
        ' matches no Case, so the caller's variables keep their prior values, which for freshly
        ' declared locals is Color.Empty. The names are slots rather than a brightness order; in
        ' Gold, for example, the dark slot (255,248,55) is brighter than the lightest slot
        ' (255,236,96).
        Select Case ThemeName
            Case ThemeOptions.Windows
                DarkestColor = Color.Black
                DarkColor = Color.FromArgb(78, 78, 78)
                MediumColor = Color.FromArgb(222, 200, 111)
                LightColor = Color.FromArgb(222, 224, 222)
                LightestColor = Color.FromArgb(243, 243, 249)
                HighLightColor = Color.FromArgb(200, 222, 248)
            Case ThemeOptions.Blue
                DarkestColor = FD()
                DarkColor = Color.FromArgb(12, 39, 175)
                MediumColor = FC()
                LightColor = Color.FromArgb(93, 207, 224)
                LightestColor = Color.FromArgb(187, 234, 240)
                HighLightColor = Color.FromArgb(222, 243, 248)
            Case ThemeOptions.SeaGreen
                DarkestColor = AA()
                DarkColor = AB()
                MediumColor = AC()
                LightColor = Color.FromArgb(171, 200, 168)
                LightestColor = Color.FromArgb(214, 228, 214)
                ' This highlight is a dark green, so controls that use HL as a background, such as
                ' the DateTimePicker calendar, are dark in this theme.
                HighLightColor = Color.FromArgb(32, 114, 89)
            Case ThemeOptions.Gold
                DarkestColor = Color.FromArgb(64, 64, 64)
                DarkColor = Color.FromArgb(255, 248, 55)
                MediumColor = Color.FromArgb(234, 213, 34)
                LightColor = Color.FromArgb(247, 214, 12)
                LightestColor = Color.FromArgb(255, 236, 96)
                HighLightColor = Color.FromArgb(255, 248, 189)
            Case ThemeOptions.Gray
                DarkestColor = Color.FromArgb(64, 64, 64)
                DarkColor = Color.FromArgb(128, 128, 128)
                MediumColor = Color.FromArgb(160, 160, 160)
                LightColor = Color.FromArgb(208, 207, 207)
                LightestColor = Color.FromArgb(226, 226, 226)
                HighLightColor = Color.FromArgb(255, 255, 255)

            Case ThemeOptions.Red
                DarkestColor = Color.FromArgb(64, 64, 64)
                DarkColor = Color.FromArgb(128, 128, 128)
                MediumColor = ER()
                LightColor = Color.FromArgb(245, 126, 121)
                LightestColor = Color.FromArgb(248, 185, 183)
                HighLightColor = Color.FromArgb(255, 228, 228)
            Case ThemeOptions.Brown
                DarkestColor = Color.FromArgb(74, 74, 74)
                DarkColor = EY()
                MediumColor = FE()
                LightColor = FF()
                LightestColor = Color.FromArgb(243, 234, 200)
                HighLightColor = Color.FromArgb(255, 248, 220)

            Case ThemeOptions.Custom
                DarkestColor = Color.FromArgb(51, 54, 56)
                DarkColor = Color.FromArgb(98, 105, 112)
                MediumColor = Color.FromArgb(145, 150, 160)
                LightColor = Color.FromArgb(212, 217, 228)
                LightestColor = Color.FromArgb(226, 231, 242)
                HighLightColor = Color.FromArgb(243, 243, 249)

            Case ThemeOptions.NewCustom
                DarkestColor = Color.FromArgb(51, 54, 56)
                DarkColor = Color.FromArgb(98, 102, 105)
                MediumColor = Color.FromArgb(145, 150, 160)
                LightColor = FG()
                LightestColor = Color.FromArgb(226, 231, 246)
                HighLightColor = Color.FromArgb(243, 243, 249)

        End Select
    End Function

    ''' <summary>
    ''' Draw a customized ListView column header
    ''' </summary>
    ''' <param name="ListViewCTL">List View to custom draw</param>
    Public Sub DrawList(ByRef ListViewCTL As ListView, sender As Object, e As DrawListViewColumnHeaderEventArgs)
        ' Turns on OwnerDraw if needed so the ListView keeps raising header draw events; without
        ' it this handler would not be called again.
        If ListViewCTL.OwnerDraw = False Then
            ListViewCTL.OwnerDraw = True
        End If
        Dim sf = New StringFormat
        Dim Background_Brush As Brush
        Dim Hd As Color = EX_UI_Color.FromRGB

        Try
            ' Only Left and Right are mapped. Center keeps StringFormat's default Near alignment.
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Left
                    sf.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Right
                    sf.Alignment = StringAlignment.Far
            End Select
            e.DrawBackground()

            ' draw the background and border
            Dim rec As Rectangle = New Rectangle(e.Bounds.Left + 2, e.Bounds.Top, e.Bounds.Width - 4, e.Bounds.Height + 1)
            ' The fill rectangle is inset 2 px on each side and 1 px taller than the header. For
            ' bounds Left 10, Width 100, Height 20, the fill covers x 12 to 108 and is 21 px high,
            ' so the default background drawn just before stays visible as a thin border.
            Background_Brush = New SolidBrush(Hd)
            e.Graphics.FillRectangle(Background_Brush, rec)

            'draw the text
            Dim fnt As Font = New Font("", 8.25F, FontStyle.Regular)
            ' The inner Finally disposes the font even if DrawString throws, before the outer
            ' Finally releases the format and brush.
            Try
                e.Graphics.DrawString(e.Header.Text, fnt, EX_RGB.ACD_Blackish(), e.Bounds, sf)
            Finally
                fnt.Dispose()
            End Try
        Finally
            sf.Dispose()
            Background_Brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draw handler for one tab header per call. The selected tab gets an underlined caption
    ''' on the lightest colour, and other tabs a regular caption on the highlight colour. Each call
    ''' also sets the matching TabPage's BackColor to the lightest colour, so page bodies follow the
    ''' theme as their tabs are painted.
    ''' </summary>
    Public Function DrawTab(ByRef TabCTL As TabControl, sender As Object, e As System.Windows.Forms.DrawItemEventArgs, ThemeNo As Integer)
        Dim f As Font
        Dim sf = New StringFormat

        Dim Background_Brush, Selected_Brush, Brush As Brush
        Dim Caption As String

        Dim DarkestColor As Color
        Dim LightestColor As Color
        Dim MediumColor As Color

        Dim DarkColor, LightColor, HighLightColor As Color

        ' ThemeNo is an Integer converted implicitly to ThemeOptions, so 1 selects Blue and 8
        ' NewCustom.
        BreakTheme(ThemeNo, DarkestColor, MediumColor, DarkColor, LightColor, LightestColor, HighLightColor)
        Selected_Brush = New SolidBrush(LightestColor)

        ' Draw the selected tab.
        If e.Index = TabCTL.SelectedIndex Then
            ' Captions in both branches are right-aligned (Far) inside the tab bounds.
            f = New Font(e.Font, FontStyle.Underline)
            Background_Brush = New SolidBrush(LightestColor)
            Brush = New SolidBrush(DarkestColor)

            ' Make our own color (not system) so you can customize your own tab in vb
            TabCTL.TabPages(e.Index).BackColor = LightestColor
            Caption = TabCTL.TabPages(e.Index).Text

            Dim r As Rectangle = New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
            sf.Alignment = StringAlignment.Far

            e.Graphics.FillRectangle(Background_Brush, r)

            Dim LR As New RectangleF(e.Bounds.Left, e.Bounds.Top + 1, e.Bounds.Width, e.Bounds.Height - 3)

            e.Graphics.DrawString(Caption, f, Brush, LR, sf)

            ' After the last tab, the empty strip to its right is filled up to the control width.
            ' With Left 150, Width 80 and a 400 px control, the fill starts at x 230 and is 170 px
            ' wide.
            If e.Index = TabCTL.TabPages.Count - 1 Then
                e.Graphics.FillRectangle(Selected_Brush, e.Bounds.Width + e.Bounds.Left, 0, TabCTL.Width - (e.Bounds.Width + e.Bounds.Left), e.Bounds.Height - 1)
            End If
        Else
            f = New Font(e.Font, FontStyle.Regular)
            ' Unselected tabs are filled with the highlight colour over a rectangle shifted 1 px
            ' right and 1 px taller, which leaves a thin gap between neighbouring tabs.
            Background_Brush = New SolidBrush(HighLightColor)
            Brush = New SolidBrush(MediumColor)

            ' Make our own color (not system) so you can customize your own tab in vb
            TabCTL.TabPages(e.Index).BackColor = LightestColor

            Caption = TabCTL.TabPages(e.Index).Text

            Dim r As Rectangle = New Rectangle(e.Bounds.Left + 1, e.Bounds.Top, e.Bounds.Width - 1, e.Bounds.Height + 1)

            sf.Alignment = StringAlignment.Far
            e.Graphics.FillRectangle(Background_Brush, r)

            Dim LR As New RectangleF(e.Bounds.Left, e.Bounds.Top + 2, e.Bounds.Width + 1, e.Bounds.Height)

            e.Graphics.DrawString(Caption, f, Brush, LR, sf)
            If e.Index = TabCTL.TabPages.Count - 1 Then
                e.Graphics.FillRectangle(Selected_Brush, e.Bounds.Width + e.Bounds.Left, 0, TabCTL.Width - (e.Bounds.Width + e.Bounds.Left), e.Bounds.Height + 1)
            End If
        End If
        ' A 2 px lightest-coloured band across the full top edge is repainted on every item,
        ' covering any border the system drew there.
        e.Graphics.FillRectangle(Selected_Brush, 0, 0, TabCTL.Width, 2)

        sf.Dispose()
        f.Dispose()
        Background_Brush.Dispose()
        Brush.Dispose()

    End Function

    ''' <summary>
    ''' Outlines a small hexagon about 6 px wide and 5 px high, whose top-left sits near (X+3, Y+1).
    ''' With X 14 and Y 15, the points run (19,16), (21,16), (23,19), (21,21), (19,21), (17,19),
    ''' (18,16), and DrawPolygon closes the last point back to the first.
    ''' </summary>
    Public Function DrawHexagon(ByRef G As Graphics, Color1 As Color, X As Integer, Y As Integer)
        Dim SkyBlue As Pen = New Pen(Color1, 1)
        Dim Point1 As Point = New Point(5 + X, 1 + Y)
        Dim Point2 As Point = New Point(7 + X, 1 + Y)
        Dim Point3 As Point = New Point(9 + X, 4 + Y)
        Dim Point4 As Point = New Point(7 + X, 6 + Y)
        Dim Point5 As Point = New Point(5 + X, 6 + Y)
        Dim Point6 As Point = New Point(3 + X, 4 + Y)
        Dim Point7 As Point = New Point(4 + X, 1 + Y)
        Dim CurvePoints() As Point = {Point1, Point2, Point3, Point4, Point5, Point6, Point7}
        G.DrawPolygon(SkyBlue, CurvePoints)
    End Function

    Public Sub LoadBackground_MDI(ByRef frm As Form)
        Dim DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HighLightColor As System.Drawing.Color

        ' Reads the palette through the shared AppSettings.CurrentTheme instance, with an
        ' AppSettings value as the theme selector, rather than through this instance.
        AppSettings.CurrentTheme.BreakTheme(AppSettings.MaxRetries, DarkestColor, DarkColor, MediumColor, LightColor, LightestColor, HighLightColor)

        ' create a bitmap with target height and width
        Dim B As New Bitmap(frm.Width, frm.Height)

        ' create a target rectangle (canvas) to tell the target image dimensions
        Dim rImage As Rectangle = New Rectangle(0, 0, frm.Width, frm.Height)

        ' Create a linear gradiant with these parameters
        Dim lgFb As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(rImage, LightestColor, DarkestColor, 0.0F)

        ' Load your graphics from the image
        Dim G As Graphics = Graphics.FromImage(B)
        G.FillRectangle(lgFb, rImage)

        ' The overlay colour is the lightest colour at alpha 100 of 255, so the hexagons show
        ' faintly over the gradient.
        Dim HC As Color = Color.FromArgb(100, LightestColor.R, LightestColor.G, LightestColor.B)

        ' First grid: 7 columns by 10 rows at half-cell offsets. For example, x 0.5 and y 0.5
        ' draws at (14, 15), and the last hexagon sits at (182, 285).
        For x As Double = 0.5 To 6.5 Step 1
            For y As Double = 0.5 To 9.5 Step 1
                DrawHexagon(G, HC, x * 28, y * 30)
            Next y
        Next x
        ' Second grid: 8 columns by 11 rows; y stops at 10 because 10.5 is never reached in steps
        ' of 1. Interleaved with the first grid, it covers only about the top-left 205 by 306
        ' pixels, whatever the form's size.
        For x As Double = 0.0 To 7.0 Step 1
            For y As Double = 0.0 To 10.5 Step 1
                DrawHexagon(G, HC, x * 28, y * 30)
            Next y
        Next x
        ' The bitmap matches the form size at call time, so a later resize is not reflected until
        ' this method runs again.
        frm.BackgroundImage = B
    End Sub

    ''' <summary>
    ''' Picks one palette slot by number: 1 darkest, 2 dark, 3 medium, 4 light, 5 lightest (the
    ''' default) and 6 highlight. For example, Gray with 6 returns (255,255,255).
    ''' </summary>
    Public Function GetColorFromTheme(ThemeName As Theme.ThemeOptions, Optional ColorNo As Integer = 5) As Color

        Dim Darkest_Color As Color
        Dim Dark_Color As Color
        Dim Medium_Color As Color
        Dim Light_Color As Color
        Dim Lightest_Color As Color
        Dim HL As Color

        BreakTheme(ThemeName, Darkest_Color, Dark_Color, Medium_Color, Light_Color, Lightest_Color, HL)

        ' Any other ColorNo matches no Case, so the function returns the default Color, which is
        ' Color.Empty.
        Select Case ColorNo
            Case 1
                GetColorFromTheme = Darkest_Color
            Case 2
                GetColorFromTheme = Dark_Color
            Case 3
                GetColorFromTheme = Medium_Color
            Case 4
                GetColorFromTheme = Light_Color
            Case 5
                GetColorFromTheme = Lightest_Color
            Case 6
                GetColorFromTheme = HL
        End Select
    End Function

End Class
