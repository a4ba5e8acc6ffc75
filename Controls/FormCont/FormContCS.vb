Imports System.Drawing.Drawing2D

Namespace FormContCS
    ''' <summary>
    ''' These are the themes vButton.ThemeColors paints. Default, and any value without its own
    ''' case, paints white to pale blue; Custom and Manual both derive their colours from
    ''' ButtonBackColor.
    ''' </summary>
    Public Enum CONTROLS_THEME
        [Default]
        NORMAL
        Custom
        Manual
        ColorFul
        OFFICE2010BLUE
        WINDOW7
    End Enum

    ''' <summary>
    ''' Rectangular makes vButton.Outline draw square corners whatever RoundedCornersMask says;
    ''' Default keeps the rounding.
    ''' </summary>
    Public Enum ButtonBorderStyle
        [Default]
        Rectangular
    End Enum

    ''' <summary>
    ''' The edge vBubbleBar lays its row of items out from.
    ''' </summary>
    Public Enum BubbleBarPosition
        Left
        Right
    End Enum

    ''' <summary>
    ''' A themed button: it paints a two-colour gradient of its theme (or ButtonBackColor for the
    ''' Custom and Manual themes), rounded unless ButtonStyle is Rectangular, lighter while the mouse is
    ''' over it and in the ActionsBackcolor while pressed; its text in TextColor and a tool tip from ToolTip.
    ''' </summary>
    Public Class vButton
        Inherits Button

        ''' <summary>
        ''' The single field behind ButtonApperance and all the other theme properties that forward
        ''' to it.
        ''' </summary>
        Private m_Theme As CONTROLS_THEME = CONTROLS_THEME.Default
        Private m_ToolTipText As String = ""
        ''' <summary>
        ''' There is one ToolTip per button for its whole life, so each SetToolTip call replaces the
        ''' earlier text.
        ''' </summary>
        Private ReadOnly m_Tip As New ToolTip
        ''' <summary>
        ''' m_Hover is true between MouseEnter and MouseLeave, and m_Down between MouseDown and
        ''' MouseUp (or MouseLeave). OnPaint chooses its colours from both.
        ''' </summary>
        Private m_Hover, m_Down As Boolean

        Public Sub New()
            ' UserPaint hands all drawing to OnPaint, and AllPaintingInWmPaint with double
            ' buffering keeps it from flickering. ResizeRedraw repaints on resize because the
            ' gradient and outline depend on the size.
            Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>
        ''' The one stored theme; setting it calls Invalidate so the button repaints with the new
        ''' colours.
        ''' </summary>
        Public Property ButtonApperance As CONTROLS_THEME
            Get
                Return m_Theme
            End Get
            Set(ByVal value As CONTROLS_THEME)
                m_Theme = value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' ButtonTheme, ColorTheme, ControlsTheme, ControlTheme, Theme and Style all forward to
        ''' ButtonApperance, so each of them reads and writes the same field.
        ''' </summary>
        Public Property ButtonTheme As CONTROLS_THEME
            Get
                Return ButtonApperance
            End Get
            Set(ByVal value As CONTROLS_THEME)
                ButtonApperance = value
            End Set
        End Property
        Public Property ColorTheme As CONTROLS_THEME
            Get
                Return ButtonApperance
            End Get
            Set(ByVal value As CONTROLS_THEME)
                ButtonApperance = value
            End Set
        End Property
        Public Property ControlsTheme As CONTROLS_THEME
            Get
                Return ButtonApperance
            End Get
            Set(ByVal value As CONTROLS_THEME)
                ButtonApperance = value
            End Set
        End Property
        Public Property ControlTheme As CONTROLS_THEME
            Get
                Return ButtonApperance
            End Get
            Set(ByVal value As CONTROLS_THEME)
                ButtonApperance = value
            End Set
        End Property
        Public Property Theme As CONTROLS_THEME
            Get
                Return ButtonApperance
            End Get
            Set(ByVal value As CONTROLS_THEME)
                ButtonApperance = value
            End Set
        End Property
        Public Property Style As CONTROLS_THEME
            Get
                Return ButtonApperance
            End Get
            Set(ByVal value As CONTROLS_THEME)
                ButtonApperance = value
            End Set
        End Property

        ''' <summary>
        ''' Read by Outline; ButtonBorder below is another name for it.
        ''' </summary>
        Public Property ButtonStyle As ButtonBorderStyle
        Public Property ButtonBorder As ButtonBorderStyle
            Get
                Return ButtonStyle
            End Get
            Set(ByVal value As ButtonBorderStyle)
                ButtonStyle = value
            End Set
        End Property

        ''' <summary>
        ''' Used only by the Custom and Manual themes. Empty or Transparent falls back to the
        ''' control's BackColor.
        ''' </summary>
        Public Property ButtonBackColor As Color = Color.Empty
        ''' <summary>
        ''' Used for the text unless it is Empty while UseDefaultTextColor is true, in which case
        ''' ForeColor is used.
        ''' </summary>
        Public Property TextColor As Color = Color.Black
        ''' <summary>
        ''' When set, fills the whole button flat in this colour while it is pressed.
        ''' </summary>
        Public Property ActionsBackcolor As Color = Color.Empty
        ''' <summary>
        ''' When set, colours the text while the button is pressed.
        ''' </summary>
        Public Property ActionsForecolor As Color = Color.Empty
        Public Property UseDefaultTextColor As Boolean = True
        ''' <summary>Bits 1, 2, 4, 8 round the top-left, top-right, bottom-right and bottom-left corners.</summary>
        Public Property RoundedCornersMask As Byte = 15
        ''' <summary>
        ''' Corner radius in pixels; 0 or less gives a square outline.
        ''' </summary>
        Public Property RoundedCornersRadius As Integer = 6
        ''' <summary>
        ''' Another name for RoundedCornersMask.
        ''' </summary>
        Public Property RoundedCorners As Byte
            Get
                Return RoundedCornersMask
            End Get
            Set(ByVal value As Byte)
                RoundedCornersMask = value
            End Set
        End Property
        Public Property ShowBorder As Boolean = True
        ''' <summary>
        ''' Alpha for both gradient colours, drawn over the parent's colour that OnPaint clears to;
        ''' 255 is opaque.
        ''' </summary>
        Public Property Opacity As Byte = 255
        ''' <summary>
        ''' Turning this off stops the lighter colours on hover.
        ''' </summary>
        Public Property AllowAnimations As Boolean = True
        ''' <summary>
        ''' When true, a system beep plays on each click.
        ''' </summary>
        Public Property ClickSound As Boolean
        Public Property CheckForLoadFile As Boolean
        Public Property IsDialogResult As Boolean
        ''' <summary>
        ''' When true, the image is drawn over the whole client area instead of at its own size.
        ''' </summary>
        Public Property StretchImage As Boolean
        ''' <summary>
        ''' A shift added to the default image position; it is ignored when ImageLocation is set.
        ''' </summary>
        Public Property ImageOffset As Point
        ''' <summary>
        ''' A set point places the image's top-left corner there. Point.Empty, which is 0,0, means
        ''' the default left-middle spot instead.
        ''' </summary>
        Public Property ImageLocation As Point = Point.Empty
        Public Property Appearance_Style As Boolean
        Public Property Use_New_ToolTip As Boolean
        Public Property NewToolTipTitle As String = ""
        Public Property Vertical_Separator_Visible As Boolean
        ''' <summary>
        ''' X position of the separator line. 0 puts it 18 pixels from the right edge, and as a Byte
        ''' it cannot exceed 255.
        ''' </summary>
        Public Property Vertical_Separator_Position As Byte

        Public Property ButtonImage As Image
            Get
                Return Me.Image
            End Get
            Set(ByVal value As Image)
                Me.Image = value
            End Set
        End Property
        Public Property Image_Align As ContentAlignment
            Get
                Return Me.ImageAlign
            End Get
            Set(ByVal value As ContentAlignment)
                Me.ImageAlign = value
            End Set
        End Property
        Public Property Tab_stop As Boolean
            Get
                Return Me.TabStop
            End Get
            Set(ByVal value As Boolean)
                Me.TabStop = value
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return m_ToolTipText
            End Get
            Set(ByVal value As String)
                ' Nothing is stored as empty text, and the tip is updated on every set.
                m_ToolTipText = If(value, "")
                m_Tip.SetToolTip(Me, m_ToolTipText)
            End Set
        End Property

        ''' <summary>The two gradient colours of a theme.</summary>
        Protected Function ThemeColors() As Color()
            ' Returns the top (index 0) and bottom (index 1) colours of the vertical gradient
            ' OnPaint fills.
            Select Case m_Theme
                Case CONTROLS_THEME.OFFICE2010BLUE : Return {Color.FromArgb(227, 239, 255), Color.FromArgb(175, 210, 255)}
                Case CONTROLS_THEME.WINDOW7 : Return {Color.FromArgb(242, 242, 242), Color.FromArgb(207, 207, 207)}
                Case CONTROLS_THEME.ColorFul : Return {Color.FromArgb(255, 224, 138), Color.FromArgb(255, 172, 66)}
                Case CONTROLS_THEME.NORMAL : Return {SystemColors.ControlLightLight, SystemColors.Control}
                Case CONTROLS_THEME.Custom, CONTROLS_THEME.Manual
                    ' The chosen colour is the bottom and a lighter tint of it the top.
                    Dim c As Color = If(ButtonBackColor.IsEmpty OrElse ButtonBackColor = Color.Transparent, Me.BackColor, ButtonBackColor)
                    Return {ControlPaint.Light(c), c}
                Case Else : Return {Color.White, Color.FromArgb(220, 228, 240)}
            End Select
        End Function

        Protected Function Outline(ByVal r As Rectangle) As GraphicsPath
            Dim p As New GraphicsPath()
            ' d is the arc diameter: twice the radius, capped by the shorter side and at least 1.
            ' Radius 6 on a 100x20 button gives 12; on a 100x8 button it gives 8.
            Dim d As Integer = Math.Max(1, Math.Min(RoundedCornersRadius * 2, Math.Min(r.Width, r.Height)))
            If ButtonStyle = ButtonBorderStyle.Rectangular OrElse RoundedCornersRadius <= 0 Then
                p.AddRectangle(r)
                Return p
            End If
            ' Corners are added clockwise from the top-left. A corner whose bit is off gets a
            ' zero-length line at the exact corner, so the path still turns there. Mask 3 rounds
            ' only the two top corners.
            If (RoundedCornersMask And 1) <> 0 Then p.AddArc(r.X, r.Y, d, d, 180, 90) Else p.AddLine(r.X, r.Y, r.X, r.Y)
            If (RoundedCornersMask And 2) <> 0 Then p.AddArc(r.Right - d, r.Y, d, d, 270, 90) Else p.AddLine(r.Right, r.Y, r.Right, r.Y)
            If (RoundedCornersMask And 4) <> 0 Then p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90) Else p.AddLine(r.Right, r.Bottom, r.Right, r.Bottom)
            If (RoundedCornersMask And 8) <> 0 Then p.AddArc(r.X, r.Bottom - d, d, d, 90, 90) Else p.AddLine(r.X, r.Bottom, r.X, r.Bottom)
            ' Closes the path back to the first corner, which draws the left edge.
            p.CloseFigure()
            Return p
        End Function

        ''' <summary>
        ''' Paints in layers: the parent's colour, the gradient fill, the border, the image, the
        ''' text, then the optional separator.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' The one-pixel reduction keeps the right and bottom border lines inside the control's
            ' area.
            Dim r As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
            ' A zero-size control paints nothing, which also keeps an empty rectangle away from
            ' the gradient brush.
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            ' Clearing to the parent's colour makes the area outside the rounded corners match
            ' what lies behind the button.
            e.Graphics.Clear(If(Me.Parent IsNot Nothing, Me.Parent.BackColor, SystemColors.Control))
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            Dim cols As Color() = ThemeColors()
            ' The pressed look replaces the theme colours only when ActionsBackcolor is set.
            If m_Down AndAlso Not ActionsBackcolor.IsEmpty Then cols = {ActionsBackcolor, ActionsBackcolor}
            ' Hover lightens both colours but is skipped while pressed, so the pressed look wins.
            If m_Hover AndAlso Not m_Down AndAlso AllowAnimations Then cols = {ControlPaint.LightLight(cols(0)), ControlPaint.Light(cols(1))}
            Using path As GraphicsPath = Outline(r),
                  br As New LinearGradientBrush(r, Color.FromArgb(Opacity, cols(0)), Color.FromArgb(Opacity, cols(1)), LinearGradientMode.Vertical)
                e.Graphics.FillPath(br, path)
                ' A focused button gets a steel-blue border and others a grey one.
                If ShowBorder Then e.Graphics.DrawPath(If(Me.Focused, Pens.SteelBlue, Pens.Gray), path)
            End Using
            Dim textRect As Rectangle = Me.ClientRectangle
            If Me.Image IsNot Nothing Then
                Dim imgRect As Rectangle
                If StretchImage Then
                    imgRect = Me.ClientRectangle
                Else
                    ' The default spot is 4 pixels from the left, centred vertically, then moved
                    ' by ImageOffset. A height of 30 with a 16-pixel image gives y 7.
                    Dim at As Point = If(ImageLocation.IsEmpty, New Point(4 + ImageOffset.X, (Me.Height - Me.Image.Height) \ 2 + ImageOffset.Y), ImageLocation)
                    imgRect = New Rectangle(at, Me.Image.Size)
                End If
                e.Graphics.DrawImage(Me.Image, imgRect)
            End If
            ' Pressed with ActionsForecolor set uses that colour. Otherwise ForeColor is used when
            ' UseDefaultTextColor is true and TextColor is Empty, else TextColor.
            Dim fore As Color = If(m_Down AndAlso Not ActionsForecolor.IsEmpty, ActionsForecolor, If(UseDefaultTextColor AndAlso TextColor.IsEmpty, Me.ForeColor, TextColor))
            ' A disabled button uses GrayText, overriding every colour above.
            If Not Me.Enabled Then fore = SystemColors.GrayText
            ' The text is centred over the whole client area, on top of any image, and wraps at
            ' word breaks.
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, textRect, fore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            If Vertical_Separator_Visible Then
                Dim x As Integer = If(Vertical_Separator_Position > 0, CInt(Vertical_Separator_Position), Me.Width - 18)
                e.Graphics.DrawLine(Pens.Gray, x, 4, x, Me.Height - 5)
            End If
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            ' Each state change calls Invalidate so OnPaint redraws with it; the base call still
            ' raises the event.
            m_Hover = True : Me.Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub
        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            ' Leaving also clears the pressed look, since the mouse may be released outside the
            ' button.
            m_Hover = False : m_Down = False : Me.Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            m_Down = True : Me.Invalidate()
            MyBase.OnMouseDown(e)
        End Sub
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            m_Down = False : Me.Invalidate()
            MyBase.OnMouseUp(e)
        End Sub
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            ' The beep plays before the Click handlers run.
            If ClickSound Then Media.SystemSounds.Beep.Play()
            MyBase.OnClick(e)
        End Sub
    End Class

    ''' <summary>A themed button with a drop-down part: a click on the arrow (right of the split
    ''' line) opens its ContextMenuStrip under it, a click elsewhere is an ordinary click.</summary>
    Public Class vSplitButton
        Inherits vButton

        Public Property SplitButtonText As String = ""
        ''' <summary>Distance of the split line from the right edge, in pixels.</summary>
        Public Property ShowSplitLine As Integer = 18

        ''' <summary>
        ''' X of the split line: ShowSplitLine from the right, kept between 12 and half the width.
        ''' Width 100 gives 82; width 20 gives 20 - 12 = 8.
        ''' </summary>
        Private Function SplitX() As Integer
            Return Me.Width - Math.Max(12, Math.Min(ShowSplitLine, Me.Width \ 2))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x As Integer = SplitX()
            e.Graphics.DrawLine(Pens.Gray, x, 4, x, Me.Height - 5)
            ' The arrow sits midway between the split line and the right edge.
            Dim cx As Integer = (x + Me.Width) \ 2, cy As Integer = Me.Height \ 2
            e.Graphics.FillPolygon(Brushes.Black, {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            ' Releasing over the arrow part shows the menu below the button's bottom-left corner.
            If e.X >= SplitX() AndAlso Me.ContextMenuStrip IsNot Nothing Then Me.ContextMenuStrip.Show(Me, New Point(0, Me.Height))
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            ' OnClick has no mouse position, so the cursor is read instead. An arrow-side click is
            ' swallowed only when there is a menu, so a button without one clicks normally
            ' everywhere.
            If Me.PointToClient(Control.MousePosition).X >= SplitX() AndAlso Me.ContextMenuStrip IsNot Nothing Then Return
            MyBase.OnClick(e)
        End Sub
    End Class

    ''' <summary>A themed button that lights up under the mouse.</summary>
    Public Class ButtonHoverCS
        Inherits vButton
    End Class

    Public Class FormContButton
        Inherits vButton
    End Class

    ''' <summary>
    ''' A bar that lines up its controls in a row from the left or the right edge, ItemsSpacing
    ''' apart, and enlarges the one under the mouse a little (BubbleEffect).
    ''' </summary>
    Public Class vBubbleBar
        Inherits Panel

        Private m_Position As BubbleBarPosition = BubbleBarPosition.Left
        Private m_Spacing As Integer = 4

        Public Property Theme As CONTROLS_THEME
        Public Property ColorTheme As CONTROLS_THEME
        Public Property AlwaysOnTop As Boolean
        Public Property AnimationOnItemsClick As Boolean
        Public Property ApplyAnimation As Boolean
        Public Property BubbleEffect As Boolean = True
        Public Property ShowItemToolTips As Boolean
        Public Property BackgroundVisible As Boolean = True
        Public Property DrawBackground As Boolean = True

        Public Property ItemsPosition As BubbleBarPosition
            Get
                Return m_Position
            End Get
            Set(ByVal value As BubbleBarPosition)
                ' Changing the side relays the items at once.
                m_Position = value
                Me.PerformLayout()
            End Set
        End Property
        Public Property ItemPosition As BubbleBarPosition
            Get
                Return ItemsPosition
            End Get
            Set(ByVal value As BubbleBarPosition)
                ItemsPosition = value
            End Set
        End Property
        Public Property ItemsSpacing As Integer
            Get
                Return m_Spacing
            End Get
            Set(ByVal value As Integer)
                m_Spacing = value
                ' Changing the spacing relays the items at once.
                Me.PerformLayout()
            End Set
        End Property
        Public Property ItemSpacing As Integer
            Get
                Return ItemsSpacing
            End Get
            Set(ByVal value As Integer)
                ItemsSpacing = value
            End Set
        End Property

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' Visible children are laid out in TabIndex order, each centred vertically.
            Dim items As List(Of Control) = Me.Controls.Cast(Of Control).Where(Function(c) c.Visible).OrderBy(Function(c) c.TabIndex).ToList()
            ' Reversing the list keeps TabIndex order left to right for the right side too. Width
            ' 200, spacing 4 and two 30-wide items give x 4 and 38 on the left, and 132 and 166 on
            ' the right.
            If m_Position = BubbleBarPosition.Right Then items.Reverse()
            Dim x As Integer = If(m_Position = BubbleBarPosition.Left, m_Spacing, Me.ClientSize.Width - m_Spacing)
            For Each c As Control In items
                If m_Position = BubbleBarPosition.Right Then x -= c.Width
                c.Location = New Point(x, (Me.ClientSize.Height - c.Height) \ 2)
                If m_Position = BubbleBarPosition.Left Then x += c.Width + m_Spacing Else x -= m_Spacing
            Next
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' Enter grows the control by 4 and leave shrinks it by 4, so each pair puts its size
            ' back.
            AddHandler e.Control.MouseEnter, Sub(s, a) Bubble(CType(s, Control), 4)
            AddHandler e.Control.MouseLeave, Sub(s, a) Bubble(CType(s, Control), -4)
        End Sub

        Private Sub Bubble(ByVal c As Control, ByVal grow As Integer)
            If Not BubbleEffect Then Return
            ' The growth is split around the centre: grow 4 moves left and top by 2 and adds 4 to
            ' width and height.
            c.Bounds = New Rectangle(c.Left - grow \ 2, c.Top - grow \ 2, c.Width + grow, c.Height + grow)
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            ' Falls back to the ordinary background when either flag is off or the panel has no
            ' area.
            If Not (BackgroundVisible AndAlso DrawBackground) OrElse Me.Width <= 0 OrElse Me.Height <= 0 Then
                MyBase.OnPaintBackground(e)
                Return
            End If
            ' A vertical gradient from a much lighter tint of BackColor at the top down to
            ' BackColor itself.
            Using br As New LinearGradientBrush(Me.ClientRectangle, ControlPaint.LightLight(Me.BackColor), Me.BackColor, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(br, Me.ClientRectangle)
            End Using
        End Sub
    End Class
End Namespace

Namespace FormCont
    Public Module FormCont
        ''' <summary>Shows a form as a dialog over the active form, centred on it, and returns its result.
        ''' With dimOwner the owner is faded while the dialog is up.</summary>
        Public Function ShowDialogChild(ByVal child As Form, Optional ByVal dimOwner As Boolean = False) As DialogResult
            ' The owner is whichever form is active at the time of the call. With none, the dialog
            ' opens centred on the screen and has no owner.
            Dim owner As Form = Form.ActiveForm
            child.StartPosition = If(owner IsNot Nothing, FormStartPosition.CenterParent, FormStartPosition.CenterScreen)
            ' The owner's opacity is saved so it can be put back exactly as it was.
            Dim opacity As Double = If(owner IsNot Nothing, owner.Opacity, 1)
            If dimOwner AndAlso owner IsNot Nothing Then owner.Opacity = 0.8
            Try
                Return If(owner IsNot Nothing, child.ShowDialog(owner), child.ShowDialog())
            Finally
                ' Restoring the opacity in Finally means it happens even if ShowDialog throws.
                If dimOwner AndAlso owner IsNot Nothing Then owner.Opacity = opacity
            End Try
        End Function
    End Module
End Namespace
