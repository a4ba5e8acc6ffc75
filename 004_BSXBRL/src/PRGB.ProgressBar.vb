Namespace Global.PRGB

    ''' <summary>
    ''' The splash screen's progress bar: a strip filled in StartColor from the left, in proportion
    ''' to Value between 0 and Maximum. A Value past Maximum shows a full bar.
    ''' </summary>
    Public Class ProgressBar
        Inherits Control

        Private _value As Integer
        Private _maximum As Integer = 100
        Private _startColor As Color = SystemColors.Highlight

        Public Sub New()
            ' UserPaint with double buffering gives all drawing to OnPaint without flicker.
            ' ResizeRedraw repaints on resize, because the filled width depends on Width.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(v As Integer)
                ' Each setter invalidates the control so that it repaints. No range is checked
                ' here; OnPaint clamps the value instead.
                _value = v
                Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(v As Integer)
                _maximum = v
                Invalidate()
            End Set
        End Property

        Public Property StartColor As Color
            Get
                Return _startColor
            End Get
            Set(v As Color)
                _startColor = v
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' A zero or negative Maximum draws no fill, which also avoids dividing by zero.
            If _maximum <= 0 Then Return
            ' The value is clamped to 0..Maximum. For example, with Width 200, Value 30 and
            ' Maximum 60, share is 0.5 and 100 pixels fill; Value -5 fills nothing.
            Dim share As Double = Math.Max(0, Math.Min(_value, _maximum)) / _maximum
            Using b As New SolidBrush(_startColor)
                e.Graphics.FillRectangle(b, 0, 0, CInt(Width * share), Height)
            End Using
        End Sub
    End Class
End Namespace
