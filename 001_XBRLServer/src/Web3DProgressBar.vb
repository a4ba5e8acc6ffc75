' Draws a horizontal progress bar on a PictureBox as two stacked vertical gradient strips, with
' the filled width proportional to where Value sits between Min and Max. Each property setter,
' resize or style change invalidates the control, so Paint redraws from the stored fields. The
' setters ignore out-of-range input instead of clamping it.
Imports System.ComponentModel

Public Class Web3DProgressBar
    Inherits System.Windows.Forms.PictureBox

    Dim glb_ForeColor1_Color As Color = Color.Black
    Dim glb_ForeColor2_Color As Color = Color.White

    <Description("Determines the Color of upper and lower sides of the Progress Bar"), Category("Valvinix's Modifications")> _
    Public Property SideColor() As Color
        Get
            Return glb_ForeColor1_Color
        End Get
        Set(ByVal Value As Color)
            glb_ForeColor1_Color = Value
            Invalidate()
        End Set
    End Property

    <Description("Determines the Color of middle of the Progress Bar"), Category("Valvinix's Modifications")> _
    Public Property MidColor() As Color
        Get
            Return glb_ForeColor2_Color
        End Get
        Set(ByVal Value As Color)
            glb_ForeColor2_Color = Value
            Invalidate()
        End Set
    End Property

    Dim glb_Max_Double As Double = 100.0

    <Description("Maximum Value for Progress Bar"), Category("Valvinix's Modifications"), DefaultValue(100)> _
    Public Property Max() As Double
        Get
            Return glb_Max_Double
        End Get
        Set(ByVal Value As Double)
            ' Max is kept only when it is above zero and above Min, which keeps the range used as
            ' a divisor in Paint positive; for example Max 10 with Min 20 is ignored.
            If (Value > 0.0 And Value > glb_Min_Double) Then
                glb_Max_Double = Value
                Invalidate()
            End If
        End Set
    End Property

    Dim glb_Min_Double As Double = 0.0

    <Description("Minimum Value for Progress Bar"), Category("Valvinix's Modifications"), DefaultValue(0)> _
    Public Property Min() As Double
        Get
            Return glb_Min_Double 'min maximum minimum
        End Get
        Set(ByVal Value As Double)
            ' Each bound is checked against the other, so moving a 0 to 100 range to 200 to 300
            ' needs Max set before Min; setting Min to 200 first is rejected.
            If (Value >= 0.0 And Value < glb_Max_Double) Then
                glb_Min_Double = Value
                Invalidate()
            End If
        End Set
    End Property

    Dim glb_Val_Double As Double = 50.0

    <Description("Current Value for Progress Bar"), Category("Valvinix's Modifications"), DefaultValue(50)> _
    Public Property Value() As Double
        Get
            Return glb_Val_Double 'current value
        End Get
        Set(ByVal Value As Double)
            ' A Value outside the inclusive Min to Max range is dropped, and the bar keeps its
            ' previous reading.
            If (glb_Max_Double >= Value And glb_Min_Double <= Value) Then
                glb_Val_Double = Value
                Invalidate()
            End If
        End Set
    End Property

    Private Sub Web3DProgressBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Any exception while drawing is swallowed, for example the gradient brush rejecting a
        ' zero-width rectangle when Value equals Min, so that frame simply shows no bar.
        Try
            Dim Ht As Integer, Led_Ht As Integer, DFV_Int As Integer, Val_Wid As Integer, Max_Min As Double
            Ht = Height

            ' Rounds the height down to even so Ht / 2 is whole; a 31 pixel control gives 30.
            If Ht Mod 2 = 1 Then
                Ht -= 1
            End If

            ' Takes 2 pixels off the drawn height for a FixedSingle border and 6 for Fixed3D.
            If BorderStyle = BorderStyle.FixedSingle Then
                Ht -= 2
            ElseIf BorderStyle = BorderStyle.Fixed3D Then
                Ht -= 6
            End If

            ' The range is held as a Double, so a fractional range scales the bar exactly.
            Max_Min = glb_Max_Double - glb_Min_Double

            Val_Wid = Width
            ' The bar width comes from Value less Min over the range. For example, Value 50, Min 0,
            ' Width 200 and range 100 give a 100 pixel bar.
            DFV_Int = (glb_Val_Double - glb_Min_Double) * Val_Wid / Max_Min

            ' The lower strip starts at the midline and shades from MidColor at its top to
            ' SideColor at its bottom; with Ht 30 it covers rows 15 to 29.
            Dim myRect As System.Drawing.Rectangle = New Rectangle(0, Ht / 2, DFV_Int, Ht / 2)
            Dim myBrush As New System.Drawing.Drawing2D.LinearGradientBrush(myRect, glb_ForeColor2_Color, glb_ForeColor1_Color, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(myBrush, myRect)
            myBrush.Dispose()

            ' The upper strip is drawn second and is 2 pixels taller, shading SideColor to
            ' MidColor; with Ht 30 it covers rows 0 to 16 and overlaps the lower strip's first two
            ' rows.
            Dim Rect2 As System.Drawing.Rectangle = New Rectangle(0, 0, DFV_Int, Ht / 2 + 2)
            Dim Brush2 As New System.Drawing.Drawing2D.LinearGradientBrush(Rect2, glb_ForeColor1_Color, glb_ForeColor2_Color, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(Brush2, Rect2)
            Brush2.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Web3DProgressBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Invalidate()
    End Sub

    Private Sub Web3DProgressBar_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.StyleChanged
        Invalidate()
    End Sub
End Class
