Imports System.Drawing.Drawing2D

Namespace Microsoft.Web.WebUtil
    ''' <summary>
    ''' Label drawing its Caption in a gradient (LabelForeColor1 to LabelForeColor2) over a shadow of
    ''' Label3DColor set off by Depth_3D pixels towards Shadow_Alignment; Fill3D fills the whole offset.
    ''' </summary>
    Public Class WebLabel3D
        Inherits Label

        ''' <summary>
        ''' OnPaint turns each value into a sign pair: the Right values step the shadow +1 in x and
        ''' the Left ones -1; the Bottom values step it +1 in y and the Top ones -1.
        ''' </summary>
        Public Enum ShadowAlign
            TopLeft
            TopRight
            BottomLeft
            BottomRight
        End Enum

        Private m_Caption As String = ""

        Public Property Depth_3D As Integer = 2
        Public Property Fill3D As Boolean
        Public Property GradientMode As LinearGradientMode = LinearGradientMode.Horizontal
        Public Property Label3DColor As System.Drawing.Color = System.Drawing.Color.Gray
        Public Property LabelBackColor As System.Drawing.Color = System.Drawing.Color.Transparent
        Public Property LabelForeColor1 As System.Drawing.Color = System.Drawing.Color.Black
        Public Property LabelForeColor2 As System.Drawing.Color = System.Drawing.Color.Black
        Public Property Shadow_Alignment As ShadowAlign = ShadowAlign.BottomRight

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(ByVal value As String)
                ' Nothing is stored as an empty string, so OnPaint always has text to draw;
                ' Invalidate repaints the label at once.
                m_Caption = If(value, "")
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Using back As New SolidBrush(LabelBackColor)
                e.Graphics.FillRectangle(back, ClientRectangle)
            End Using
            Dim dx As Integer = If(Shadow_Alignment = ShadowAlign.TopRight OrElse Shadow_Alignment = ShadowAlign.BottomRight, 1, -1)
            Dim dy As Integer = If(Shadow_Alignment = ShadowAlign.BottomLeft OrElse Shadow_Alignment = ShadowAlign.BottomRight, 1, -1)
            Using shadow As New SolidBrush(Label3DColor)
                ' With Fill3D the loop draws a copy at every step from 1 to Depth_3D, filling the
                ' offset; otherwise it draws only the last step. For Depth_3D 2 and BottomRight,
                ' the caption sits at (2,2) with shadows at (3,3) and (4,4), or at (4,4) alone.
                For i As Integer = If(Fill3D, 1, Depth_3D) To Depth_3D
                    e.Graphics.DrawString(m_Caption, Font, shadow, Depth_3D + dx * i, Depth_3D + dy * i)
                Next
            End Using
            ' LinearGradientBrush rejects a rectangle with zero width or height, so a collapsed
            ' label skips the caption and shows only the background and shadow.
            If ClientRectangle.Width > 0 AndAlso ClientRectangle.Height > 0 Then
                Using fore As New LinearGradientBrush(ClientRectangle, LabelForeColor1, LabelForeColor2, GradientMode)
                    e.Graphics.DrawString(m_Caption, Font, fore, Depth_3D, Depth_3D)
                End Using
            End If
        End Sub
    End Class
End Namespace
