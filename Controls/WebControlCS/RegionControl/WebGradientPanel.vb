Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace WebControlCS.RegionControl

    ''' <summary>Which corners of a panel or form are rounded.</summary>
    Public Enum CornerType
        ''' <summary>
        ''' The seven names from None to Regular leave every corner square, and RightTop, Both,
        ''' DiagonalBackwardEqual and VericalCorner round only some corners. Every other name rounds
        ''' all four: Small fixes the radius at 3, and Circle and RoundedMoreOval use half the
        ''' shorter side. CornerPath and UpdateRegion both list the square group, so a new name must
        ''' be placed in both.
        ''' </summary>
        None
        Square
        Rectangle
        Rectangles
        Rect
        Sharp
        Regular
        All
        AllCorners
        Rounded
        Round
        RoundRect
        Custom
        TopLeft_TopRight_BottomLeft_BottomRight
        GradientPanel
        OnlyOutLine
        Small
        Both
        RightTop
        DiagonalBackwardEqual
        VericalCorner
        Circle
        RoundedMoreOval
    End Enum

    ''' <summary>The two colours of a gradient.</summary>
    <Serializable()> Public Class GradientColor
        Public Property Start As Color = Color.White
        Public Property [End] As Color = Color.LightSteelBlue
    End Class

    ''' <summary>One stop of a multi-colour background: a position from 0 to 1 and its colour.</summary>
    <Serializable()> Public Class GradientNode
        Public Property Position As Single
        Public Property Color As Color
        Public Shared Function Create(ByVal position As Single, ByVal color As Color) As GradientNode
            Return New GradientNode With {.Position = position, .Color = color}
        End Function
    End Class

    ''' <summary>Builds the outline of a rectangle whose corners CornerType rounds.</summary>
    Public Module RegionShapes
        ''' <summary>
        ''' The path runs clockwise from the top-left, and GraphicsPath joins each corner to the
        ''' next with a straight edge. A square corner is a zero-length line at its point, so the
        ''' edges still meet there.
        ''' </summary>
        Public Function CornerPath(ByVal r As Rectangle, ByVal corners As CornerType, ByVal radius As Integer) As GraphicsPath
            Dim tl, tr, br, bl As Boolean
            Select Case corners
                Case CornerType.None, CornerType.Square, CornerType.Rectangle, CornerType.Rectangles, CornerType.Rect, CornerType.Sharp, CornerType.Regular
                Case CornerType.RightTop : tr = True
                Case CornerType.Both : tl = True : tr = True
                Case CornerType.DiagonalBackwardEqual : tl = True : br = True
                Case CornerType.VericalCorner : tl = True : bl = True
                Case Else : tl = True : tr = True : br = True : bl = True
            End Select
            If corners = CornerType.Small Then radius = 3
            If corners = CornerType.Circle OrElse corners = CornerType.RoundedMoreOval Then radius = Math.Min(r.Width, r.Height) \ 2
            ' The radius is held between 1 and half the shorter side so that opposite arcs never
            ' overlap. For 100 by 40 with radius 8, d is 16; a Circle of that size gets radius 20
            ' and d 40, so its short ends become half-circles.
            radius = Math.Max(1, Math.Min(radius, Math.Min(r.Width, r.Height) \ 2))
            Dim d As Integer = radius * 2
            Dim p As New GraphicsPath()
            If tl Then p.AddArc(r.X, r.Y, d, d, 180, 90) Else p.AddLine(r.X, r.Y, r.X, r.Y)
            If tr Then p.AddArc(r.Right - d, r.Y, d, d, 270, 90) Else p.AddLine(r.Right, r.Y, r.Right, r.Y)
            If br Then p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90) Else p.AddLine(r.Right, r.Bottom, r.Right, r.Bottom)
            If bl Then p.AddArc(r.X, r.Bottom - d, d, d, 90, 90) Else p.AddLine(r.X, r.Bottom, r.X, r.Bottom)
            p.CloseFigure()
            Return p
        End Function
    End Module

    ''' <summary>
    ''' A panel that paints its background as a gradient (Gradient.Start to Gradient.End in
    ''' GradientMode, or the BackgroundStyle stops), with rounded corners as CornerType says,
    ''' a border in BorderColor and an optional title and glass highlight.
    ''' </summary>
    Public Class WebGradientPanel
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>The designers bracket the settings with these; nothing waits on them here.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' This is never Nothing, because the Gradient setter replaces Nothing with default
        ''' colours, so painting reads Start and End without a check.
        ''' </summary>
        Private m_Gradient As New GradientColor
        Private m_Corner As CornerType = CornerType.None

        Public Sub New()
            ' UserPaint with AllPaintingInWmPaint paints background and content in one pass into a
            ' double buffer. ResizeRedraw repaints everything on resize, which the size-dependent
            ' gradient needs.
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property Gradient As GradientColor
            Get
                Return m_Gradient
            End Get
            Set(ByVal value As GradientColor)
                m_Gradient = If(value, New GradientColor)
                Me.Invalidate()
            End Set
        End Property

        Public Property GradientMode As LinearGradientMode = LinearGradientMode.Vertical
        Public Property BorderColor As Color = Color.Empty
        ''' <summary>Opacity of the gradient in percent (100 = solid).</summary>
        Public Property ColorTransparency As Double = 100
        ''' <summary>Where the blend turns from Start to End, as a share of the width or height.</summary>
        Public Property GradientOffset As Double = 1
        Public Property CurveRadius As Integer = 8
        Public Property ColorDepth As Integer = 8
        Public Property Continuous As Boolean = True
        Public Property UseGlassStyle As Boolean
        Public Property Title As String
        ''' <summary>
        ''' With two or more stops this list replaces the Start and End colours of Gradient; with
        ''' fewer stops it is ignored.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New List(Of GradientNode)

        Public Property RoundedCornerRadius As Integer
            Get
                Return CurveRadius
            End Get
            Set(ByVal value As Integer)
                CurveRadius = value
            End Set
        End Property

        Public Property CornerType As CornerType
            Get
                Return m_Corner
            End Get
            Set(ByVal value As CornerType)
                m_Corner = value
                UpdateRegion()
            End Set
        End Property

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ' The region is built in pixels from the current size, so each resize rebuilds it.
            UpdateRegion()
        End Sub

        Private Sub UpdateRegion()
            If Me.Width <= 0 OrElse Me.Height <= 0 Then Return
            Select Case m_Corner
                ' Square shapes clear the region, which gives back the full rectangle instead of
                ' clipping to a path with no rounded corners.
                Case CornerType.None, CornerType.Square, CornerType.Rectangle, CornerType.Rectangles, CornerType.Rect, CornerType.Sharp, CornerType.Regular
                    Me.Region = Nothing
                Case Else
                    ' The region spans the full Width and Height, while the border path uses one
                    ' pixel less so that its pen stays inside.
                    Me.Region = New Region(CornerPath(New Rectangle(0, 0, Me.Width, Me.Height), m_Corner, CurveRadius))
            End Select
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            Dim r As Rectangle = Me.ClientRectangle
            ' LinearGradientBrush rejects a rectangle with no width or height, so an empty client
            ' area paints nothing.
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            ' ColorTransparency is clamped to 0–100 and scaled to an alpha of 0–255: 100 gives
            ' 255, 50 gives 127.5, which CInt rounds to 128, and 0 makes the gradient invisible.
            Dim alpha As Integer = CInt(Math.Max(0, Math.Min(100, ColorTransparency)) * 255 / 100)
            ' With alpha below 255 the gradient is blended over this clear colour, which is the
            ' parent's background when there is a parent, so the panel appears tinted over it.
            e.Graphics.Clear(If(Me.Parent IsNot Nothing, Me.Parent.BackColor, Me.BackColor))
            Using br As New LinearGradientBrush(r, Color.FromArgb(alpha, m_Gradient.Start), Color.FromArgb(alpha, m_Gradient.End), GradientMode)
                If BackgroundStyle.Count >= 2 Then
                    ' Stops are sorted because ColorBlend needs rising positions, and GDI+ rejects
                    ' a blend whose first position is not 0 or whose last is not 1, hence the
                    ' pinning. For example, stops at 0.2, 0.5 and 0.9 become 0, 0.5 and 1.
                    Dim stops = BackgroundStyle.OrderBy(Function(n) n.Position).ToList()
                    Dim blend As New ColorBlend(stops.Count)
                    blend.Positions = stops.Select(Function(n) Math.Max(0.0F, Math.Min(1.0F, n.Position))).ToArray()
                    blend.Positions(0) = 0 : blend.Positions(stops.Count - 1) = 1
                    blend.Colors = stops.Select(Function(n) Color.FromArgb(alpha, n.Color)).ToArray()
                    br.InterpolationColors = blend
                ElseIf GradientOffset > 0 AndAlso GradientOffset < 1 Then
                    br.SetBlendTriangularShape(CSng(GradientOffset))
                End If
                e.Graphics.FillRectangle(br, r)
            End Using
            ' This is a white wash at alpha 60 over the top half; with integer division, a height
            ' of 41 gives a 20-pixel band.
            If UseGlassStyle Then
                Using glass As New SolidBrush(Color.FromArgb(60, Color.White))
                    e.Graphics.FillRectangle(glass, New Rectangle(r.X, r.Y, r.Width, r.Height \ 2))
                End Using
            End If
            If Not String.IsNullOrEmpty(Title) Then
                TextRenderer.DrawText(e.Graphics, Title, Me.Font, New Point(6, 4), Me.ForeColor)
            End If
            If Not BorderColor.IsEmpty Then
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                ' The width and height are one less so that the right and bottom pen lines fall
                ' inside the client area. Using the region's corners and radius makes the outline
                ' trace the clipped edge.
                Using pen As New Pen(BorderColor), path As GraphicsPath = CornerPath(New Rectangle(0, 0, r.Width - 1, r.Height - 1), m_Corner, CurveRadius)
                    e.Graphics.DrawPath(pen, path)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A caption bar for a borderless form: it shows the form's title in CaptionLabel, has
    ''' minimise, maximise and close buttons as MinimizeBox, MaximizeBox and ControlBox say, and
    ''' drags the form when pulled.
    ''' </summary>
    Public Class WebCaptionForm
        Inherits UserControl

        Public ReadOnly Property CaptionLabel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .AutoSize = False, .BackColor = Color.Transparent}
        Private ReadOnly m_Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Right, .AutoSize = True, .FlowDirection = FlowDirection.LeftToRight, .WrapContents = False, .BackColor = Color.Transparent}
        Private ReadOnly m_Min As New Button With {.Text = "_", .Width = 24, .FlatStyle = FlatStyle.Flat, .TabStop = False}
        Private ReadOnly m_Max As New Button With {.Text = "□", .Width = 24, .FlatStyle = FlatStyle.Flat, .TabStop = False}
        Private ReadOnly m_Close As New Button With {.Text = "X", .Width = 24, .FlatStyle = FlatStyle.Flat, .TabStop = False}
        Private m_DragFrom As Point

        Public Sub New()
            m_Buttons.Controls.AddRange(New Control() {m_Min, m_Max, m_Close})
            ' Added first, the label is at the front of the z-order. Docking lays out the
            ' back-most control first, so the right-docked buttons claim their strip and the label
            ' fills the rest.
            Me.Controls.Add(CaptionLabel)
            Me.Controls.Add(m_Buttons)
            ' FindForm is called at click time, so the buttons act on whatever form holds the bar
            ' then, and do nothing when there is none.
            AddHandler m_Min.Click, Sub() If FindForm() IsNot Nothing Then FindForm().WindowState = FormWindowState.Minimized
            AddHandler m_Max.Click, Sub()
                                        Dim f As Form = FindForm()
                                        If f IsNot Nothing Then f.WindowState = If(f.WindowState = FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Maximized)
                                    End Sub
            AddHandler m_Close.Click, Sub() If FindForm() IsNot Nothing Then FindForm().Close()
            ' The press point within the label is kept, and each left-button move shifts the form
            ' by the pointer's offset from it. Pressed at (10, 5) and moved to (25, 7), the form
            ' moves 15 right and 2 down, which puts the pointer back at (10, 5).
            AddHandler CaptionLabel.MouseDown, Sub(s, e) m_DragFrom = e.Location
            AddHandler CaptionLabel.MouseMove, Sub(s, e)
                                                   Dim f As Form = FindForm()
                                                   If e.Button = MouseButtons.Left AndAlso f IsNot Nothing Then f.Location = New Point(f.Left + e.X - m_DragFrom.X, f.Top + e.Y - m_DragFrom.Y)
                                               End Sub
        End Sub

        Public Property ControlBox As Boolean
            Get
                Return m_Close.Visible
            End Get
            Set(ByVal value As Boolean)
                m_Close.Visible = value
            End Set
        End Property

        Public Property MaximizeBox As Boolean
            Get
                Return m_Max.Visible
            End Get
            Set(ByVal value As Boolean)
                m_Max.Visible = value
            End Set
        End Property

        Public Property MinimizeBox As Boolean
            Get
                Return m_Min.Visible
            End Get
            Set(ByVal value As Boolean)
                m_Min.Visible = value
            End Set
        End Property

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            Dim f As Form = FindForm()
            ' The form's text is copied once, and only into an empty caption, so a caption set
            ' beforehand is kept. FindForm gives Nothing while the bar is not yet inside a form.
            If f IsNot Nothing AndAlso CaptionLabel.Text = "" Then CaptionLabel.Text = f.Text
        End Sub
    End Class

    ''' <summary>Gives its Form rounded corners (a window region) when ShowFormAsRegion is set.</summary>
    Public Class RegionExtender
        Inherits Component

        Private m_Form As Form
        Private m_Show As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Form As Form
            Get
                Return m_Form
            End Get
            Set(ByVal value As Form)
                ' The old form's Resize handler is removed before switching, so only the current
                ' form has its region updated on resize.
                If m_Form IsNot Nothing Then RemoveHandler m_Form.Resize, AddressOf ApplyRegion
                m_Form = value
                If m_Form IsNot Nothing Then AddHandler m_Form.Resize, AddressOf ApplyRegion
                ' The region is applied at once, so setting Form and ShowFormAsRegion in either
                ' order gives the right region.
                ApplyRegion(Nothing, EventArgs.Empty)
            End Set
        End Property

        Public Property ShowFormAsRegion As Boolean
            Get
                Return m_Show
            End Get
            Set(ByVal value As Boolean)
                m_Show = value
                ApplyRegion(Nothing, EventArgs.Empty)
            End Set
        End Property

        Private Sub ApplyRegion(ByVal sender As Object, ByVal e As EventArgs)
            If m_Form Is Nothing OrElse m_Form.Width <= 0 OrElse m_Form.Height <= 0 Then Return
            ' This rounds all four corners with a fixed radius of 10. When ShowFormAsRegion is
            ' False the region is cleared, which gives back the rectangular window.
            m_Form.Region = If(m_Show, New Region(CornerPath(New Rectangle(0, 0, m_Form.Width, m_Form.Height), CornerType.Rounded, 10)), Nothing)
        End Sub
    End Class
End Namespace
