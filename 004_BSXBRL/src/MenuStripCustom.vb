Namespace Global.System.Windows.Forms

    ''' <summary>
    ''' A menu strip whose colours are set as properties: the professional renderer draws it with
    ''' them.
    ''' </summary>
    Public Class MenuStripCustom
        Inherits MenuStrip

        ''' <summary>
        ''' The renderer reads its colours from this one table instance when it paints, so a colour
        ''' set through the properties below is used the next time the strip is drawn. Nothing here
        ''' forces that repaint.
        ''' </summary>
        Private ReadOnly _colors As New CustomColorTable()

        Public Sub New()
            ' The renderer is built once, around _colors. Assigning another Renderer later would
            ' leave every colour property below without effect, though their values would still be
            ' stored.
            Me.Renderer = New ToolStripProfessionalRenderer(_colors)
        End Sub

        ''' <summary>
        ''' Each colour property reads and writes the _colors entry under its own name. The getter
        ''' uses the dictionary indexer, so reading a colour that was never set throws
        ''' KeyNotFoundException rather than returning the professional default that the renderer
        ''' sees.
        ''' </summary>
        Public Property ImageMarginGradientBegin As Drawing.Color
            Get
                Return _colors.C("ImageMarginGradientBegin")
            End Get
            Set(value As Drawing.Color)
                ' The setter adds the key or overwrites it, so setting a colour twice keeps the
                ' last value.
                _colors.C("ImageMarginGradientBegin") = value
            End Set
        End Property

        ''' <summary>
        ''' The image margin gradient has three stops: Begin, Middle and End. Each stop falls back
        ''' to the default on its own, so setting only Middle changes only that stop.
        ''' </summary>
        Public Property ImageMarginGradientMiddle As Drawing.Color
            Get
                Return _colors.C("ImageMarginGradientMiddle")
            End Get
            Set(value As Drawing.Color)
                _colors.C("ImageMarginGradientMiddle") = value
            End Set
        End Property

        Public Property ImageMarginGradientEnd As Drawing.Color
            Get
                Return _colors.C("ImageMarginGradientEnd")
            End Get
            Set(value As Drawing.Color)
                _colors.C("ImageMarginGradientEnd") = value
            End Set
        End Property

        ''' <summary>
        ''' MenuBorder and MenuItemBorder are separate keys. Setting one leaves the other at the
        ''' professional default.
        ''' </summary>
        Public Property MenuBorder As Drawing.Color
            Get
                Return _colors.C("MenuBorder")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuBorder") = value
            End Set
        End Property

        Public Property MenuItemBorder As Drawing.Color
            Get
                Return _colors.C("MenuItemBorder")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuItemBorder") = value
            End Set
        End Property

        ''' <summary>
        ''' The pressed-item gradient has three stops, like the image margin gradient. Any stop left
        ''' unset keeps the base colour.
        ''' </summary>
        Public Property MenuItemPressedGradientBegin As Drawing.Color
            Get
                Return _colors.C("MenuItemPressedGradientBegin")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuItemPressedGradientBegin") = value
            End Set
        End Property

        Public Property MenuItemPressedGradientMiddle As Drawing.Color
            Get
                Return _colors.C("MenuItemPressedGradientMiddle")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuItemPressedGradientMiddle") = value
            End Set
        End Property

        Public Property MenuItemPressedGradientEnd As Drawing.Color
            Get
                Return _colors.C("MenuItemPressedGradientEnd")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuItemPressedGradientEnd") = value
            End Set
        End Property

        ''' <summary>
        ''' MenuItemSelected is a single colour, kept apart from the selected-gradient pair below.
        ''' The renderer chooses which of them it draws.
        ''' </summary>
        Public Property MenuItemSelected As Drawing.Color
            Get
                Return _colors.C("MenuItemSelected")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuItemSelected") = value
            End Set
        End Property

        ''' <summary>
        ''' The selected-item gradient has only a Begin and an End stop, so there is no Middle key
        ''' for it.
        ''' </summary>
        Public Property MenuItemSelectedGradientBegin As Drawing.Color
            Get
                Return _colors.C("MenuItemSelectedGradientBegin")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuItemSelectedGradientBegin") = value
            End Set
        End Property

        Public Property MenuItemSelectedGradientEnd As Drawing.Color
            Get
                Return _colors.C("MenuItemSelectedGradientEnd")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuItemSelectedGradientEnd") = value
            End Set
        End Property

        ''' <summary>
        ''' The strip's background gradient pair is read through Pick under these two names.
        ''' </summary>
        Public Property MenuStripGradientBegin As Drawing.Color
            Get
                Return _colors.C("MenuStripGradientBegin")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuStripGradientBegin") = value
            End Set
        End Property

        Public Property MenuStripGradientEnd As Drawing.Color
            Get
                Return _colors.C("MenuStripGradientEnd")
            End Get
            Set(value As Drawing.Color)
                _colors.C("MenuStripGradientEnd") = value
            End Set
        End Property

        ''' <summary>The colour of the top-level item captions.</summary>
        Public Property MenuStripForeColor As Drawing.Color
            Get
                ' This colour is not kept in _colors. It passes straight through to the control's
                ' own ForeColor, so the renderer's colour table has no part in it.
                Return Me.ForeColor
            End Get
            Set(value As Drawing.Color)
                Me.ForeColor = value
            End Set
        End Property

        ''' <summary>The colours set above; one not set keeps the professional default.</summary>
        Private Class CustomColorTable
            Inherits ProfessionalColorTable

            ''' <summary>
            ''' The keys are the property names spelt as strings. A setter and its override must use
            ''' the same string, or the stored colour is never read back. The dictionary is written
            ''' only by the outer class's setters.
            ''' </summary>
            Public ReadOnly C As New Collections.Generic.Dictionary(Of String, Drawing.Color)

            ''' <summary>
            ''' Pick is the single place where a stored colour wins over the base table's colour.
            ''' </summary>
            Private Function Pick(name As String, fallback As Drawing.Color) As Drawing.Color
                Dim value As Drawing.Color
                ' TryGetValue decides the result. For example, if only MenuBorder was set to red,
                ' MenuBorder returns red, and every other override returns its MyBase value,
                ' because those keys are absent.
                Return If(C.TryGetValue(name, value), value, fallback)
            End Function

            ''' <summary>
            ''' Every override passes the same key string that its setter in the outer class uses,
            ''' and passes the base class's own property as the fallback.
            ''' </summary>
            Public Overrides ReadOnly Property ImageMarginGradientBegin As Drawing.Color
                Get
                    Return Pick("ImageMarginGradientBegin", MyBase.ImageMarginGradientBegin)
                End Get
            End Property
            Public Overrides ReadOnly Property ImageMarginGradientMiddle As Drawing.Color
                Get
                    Return Pick("ImageMarginGradientMiddle", MyBase.ImageMarginGradientMiddle)
                End Get
            End Property
            Public Overrides ReadOnly Property ImageMarginGradientEnd As Drawing.Color
                Get
                    Return Pick("ImageMarginGradientEnd", MyBase.ImageMarginGradientEnd)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuBorder As Drawing.Color
                Get
                    Return Pick("MenuBorder", MyBase.MenuBorder)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuItemBorder As Drawing.Color
                Get
                    Return Pick("MenuItemBorder", MyBase.MenuItemBorder)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuItemPressedGradientBegin As Drawing.Color
                Get
                    Return Pick("MenuItemPressedGradientBegin", MyBase.MenuItemPressedGradientBegin)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As Drawing.Color
                Get
                    Return Pick("MenuItemPressedGradientMiddle", MyBase.MenuItemPressedGradientMiddle)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuItemPressedGradientEnd As Drawing.Color
                Get
                    Return Pick("MenuItemPressedGradientEnd", MyBase.MenuItemPressedGradientEnd)
                End Get
            End Property
            ''' <summary>
            ''' The renderer reads this value for the selected item. The outer getter of the same
            ''' name throws when the colour is unset, while this override falls back to the base
            ''' colour.
            ''' </summary>
            Public Overrides ReadOnly Property MenuItemSelected As Drawing.Color
                Get
                    Return Pick("MenuItemSelected", MyBase.MenuItemSelected)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As Drawing.Color
                Get
                    Return Pick("MenuItemSelectedGradientBegin", MyBase.MenuItemSelectedGradientBegin)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As Drawing.Color
                Get
                    Return Pick("MenuItemSelectedGradientEnd", MyBase.MenuItemSelectedGradientEnd)
                End Get
            End Property
            Public Overrides ReadOnly Property MenuStripGradientBegin As Drawing.Color
                Get
                    Return Pick("MenuStripGradientBegin", MyBase.MenuStripGradientBegin)
                End Get
            End Property
            ''' <summary>
            ''' This is the last override. Any ProfessionalColorTable colour not overridden here
            ''' always keeps its default, whatever is stored in C.
            ''' </summary>
            Public Overrides ReadOnly Property MenuStripGradientEnd As Drawing.Color
                Get
                    Return Pick("MenuStripGradientEnd", MyBase.MenuStripGradientEnd)
                End Get
            End Property
        End Class
    End Class
End Namespace
