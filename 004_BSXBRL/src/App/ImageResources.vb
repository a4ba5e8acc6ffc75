' The art behind these images is not part of the source: each name points at the same blank placeholder (App\ImageResources.resx).
Namespace Global.App
    ''' <summary>
    ''' Each property fetches its bitmap by key from one shared ResourceManager at the moment it is
    ''' called, and this class caches nothing. Property names equal the keys, apart from the
    ''' brackets that escape reserved words.
    ''' </summary>
    Public NotInheritable Class ImageResources
        ''' <summary>
        ''' Reads the embedded resource BSXBRL.ImageResources from this class's own assembly. It
        ''' picks a culture-specific set from the current UI culture and falls back to the neutral
        ''' resources.
        ''' </summary>
        Private Shared ReadOnly Images As New System.Resources.ResourceManager("BSXBRL.ImageResources", GetType(ImageResources).Assembly)
        Public Shared ReadOnly Property Btn3 As System.Drawing.Bitmap
            Get
                ' GetObject returns Nothing for an unknown key, and CType passes Nothing through,
                ' so a missing image yields Nothing rather than an exception.
                Return CType(Images.GetObject("Btn3"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property close_2 As System.Drawing.Bitmap
            Get
                ' If the object stored under the key is not a Bitmap, CType throws
                ' InvalidCastException here.
                Return CType(Images.GetObject("close_2"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property stock_draw_line_ends_with_arrow As System.Drawing.Bitmap
            Get
                ' Key lookup is case-sensitive by default (IgnoreCase is False), so the key must
                ' match the stored name exactly.
                Return CType(Images.GetObject("stock_draw_line_ends_with_arrow"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property save As System.Drawing.Bitmap
            Get
                ' save and save1 are separate keys, and each one resolves independently.
                Return CType(Images.GetObject("save"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property close_1 As System.Drawing.Bitmap
            Get
                ' close_1 and close_2 are separate keys, as are CloseButton1 and the others; none
                ' falls back to another.
                Return CType(Images.GetObject("close_1"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property line As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("line"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property save1 As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("save1"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property upline As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("upline"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property [Import] As System.Drawing.Bitmap
            Get
                ' The brackets only make Import usable as a property name; the lookup key has no
                ' brackets.
                Return CType(Images.GetObject("Import"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property CloseButton1 As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("CloseButton1"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property _Select As System.Drawing.Bitmap
            Get
                ' The key keeps the leading underscore, so the lookup is for _Select, not Select.
                Return CType(Images.GetObject("_Select"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property Dashboard_New2025 As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("Dashboard_New2025"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property word As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("word"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property Viewer As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("Viewer"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property teamviewer As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("teamviewer"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property calculator As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("calculator"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property new_ticket_icon As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("new_ticket_icon"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property check_status_icon As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("check_status_icon"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property Login001 As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("Login001"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property [Printer] As System.Drawing.Bitmap
            Get
                ' Printer is bracketed like Import, and the key is the plain word.
                Return CType(Images.GetObject("Printer"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property export As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("export"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property Arrow As System.Drawing.Bitmap
            Get
                ' Arrow and Arrow1 are distinct keys; the trailing digit is part of the name.
                Return CType(Images.GetObject("Arrow"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property event_calender_01 As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("event_calender_01"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property CalanderNew As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("CalanderNew"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property NewDoc As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("NewDoc"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property LoginPageNew As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("LoginPageNew"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property [Database] As System.Drawing.Bitmap
            Get
                ' Database is bracketed as well; only the identifier is escaped, never the key
                ' string.
                Return CType(Images.GetObject("Database"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property Arrow1 As System.Drawing.Bitmap
            Get
                Return CType(Images.GetObject("Arrow1"), System.Drawing.Bitmap)
            End Get
        End Property
        Public Shared ReadOnly Property web_edge_popu_up_4 As System.Drawing.Bitmap
            Get
                ' Like every other property here, this one performs a fresh resource lookup on
                ' each call.
                Return CType(Images.GetObject("web_edge_popu_up_4"), System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
