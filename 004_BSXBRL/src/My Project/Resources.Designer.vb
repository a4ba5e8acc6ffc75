Option Strict On
Option Explicit On

' The program's resources. Its art is not part of the source: every image is a blank placeholder.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("BSXBRL.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Private Function Image(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, Culture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property Word_View() As String
            Get
                Return ResourceManager.GetString("Word_View", Culture)
            End Get
        End Property

        Friend ReadOnly Property _Select() As Global.System.Drawing.Bitmap
            Get
                Return Image("_Select")
            End Get
        End Property

        Friend ReadOnly Property Arrow() As Global.System.Drawing.Bitmap
            Get
                Return Image("Arrow")
            End Get
        End Property

        Friend ReadOnly Property Btn3() As Global.System.Drawing.Bitmap
            Get
                Return Image("Btn3")
            End Get
        End Property

        Friend ReadOnly Property Button_png() As Global.System.Drawing.Bitmap
            Get
                Return Image("Button_png")
            End Get
        End Property

        Friend ReadOnly Property calculatorNw() As Global.System.Drawing.Bitmap
            Get
                Return Image("calculatorNw")
            End Get
        End Property

        Friend ReadOnly Property ClientNew() As Global.System.Drawing.Bitmap
            Get
                Return Image("ClientNew")
            End Get
        End Property

        Friend ReadOnly Property ClientServer() As Global.System.Drawing.Bitmap
            Get
                Return Image("ClientServer")
            End Get
        End Property

        Friend ReadOnly Property Close16() As Global.System.Drawing.Bitmap
            Get
                Return Image("Close16")
            End Get
        End Property

        Friend ReadOnly Property close_1() As Global.System.Drawing.Bitmap
            Get
                Return Image("close_1")
            End Get
        End Property

        Friend ReadOnly Property close_2() As Global.System.Drawing.Bitmap
            Get
                Return Image("close_2")
            End Get
        End Property

        Friend ReadOnly Property CloseButton1() As Global.System.Drawing.Bitmap
            Get
                Return Image("CloseButton1")
            End Get
        End Property

        Friend ReadOnly Property edit() As Global.System.Drawing.Bitmap
            Get
                Return Image("edit")
            End Get
        End Property

        Friend ReadOnly Property event_calender_01() As Global.System.Drawing.Bitmap
            Get
                Return Image("event_calender_01")
            End Get
        End Property

        Friend ReadOnly Property ExcelNew() As Global.System.Drawing.Bitmap
            Get
                Return Image("ExcelNew")
            End Get
        End Property

        Friend ReadOnly Property export() As Global.System.Drawing.Bitmap
            Get
                Return Image("export")
            End Get
        End Property

        Friend ReadOnly Property Form() As Global.System.Drawing.Bitmap
            Get
                Return Image("Form")
            End Get
        End Property

        Friend ReadOnly Property help_contents() As Global.System.Drawing.Bitmap
            Get
                Return Image("help_contents")
            End Get
        End Property

        Friend ReadOnly Property horizontal_arrow_1_01() As Global.System.Drawing.Bitmap
            Get
                Return Image("horizontal_arrow_1_01")
            End Get
        End Property

        Friend ReadOnly Property horizontal_arrow_2_01() As Global.System.Drawing.Bitmap
            Get
                Return Image("horizontal_arrow_2_01")
            End Get
        End Property

        Friend ReadOnly Property horizontal_arrow_3_011() As Global.System.Drawing.Bitmap
            Get
                Return Image("horizontal_arrow_3_011")
            End Get
        End Property

        Friend ReadOnly Property Horizontal_connecting__arrow_7_01() As Global.System.Drawing.Bitmap
            Get
                Return Image("Horizontal_connecting__arrow_7_01")
            End Get
        End Property

        Friend ReadOnly Property Import() As Global.System.Drawing.Bitmap
            Get
                Return Image("Import")
            End Get
        End Property

        Friend ReadOnly Property ins_bd() As Global.System.Drawing.Bitmap
            Get
                Return Image("ins_bd")
            End Get
        End Property

        Friend ReadOnly Property KeyFeatures() As Global.System.Drawing.Bitmap
            Get
                Return Image("KeyFeatures")
            End Get
        End Property

        Friend ReadOnly Property linkbutton() As Global.System.Drawing.Bitmap
            Get
                Return Image("linkbutton")
            End Get
        End Property

        Friend ReadOnly Property Login_new() As Global.System.Drawing.Bitmap
            Get
                Return Image("Login_new")
            End Get
        End Property

        Friend ReadOnly Property NewDoc() As Global.System.Drawing.Bitmap
            Get
                Return Image("NewDoc")
            End Get
        End Property

        Friend ReadOnly Property PlaceholderIcon() As Global.System.Drawing.Bitmap
            Get
                Return Image("PlaceholderIcon")
            End Get
        End Property

        Friend ReadOnly Property Printer() As Global.System.Drawing.Bitmap
            Get
                Return Image("Printer")
            End Get
        End Property

        Friend ReadOnly Property save() As Global.System.Drawing.Bitmap
            Get
                Return Image("save")
            End Get
        End Property

        Friend ReadOnly Property save1() As Global.System.Drawing.Bitmap
            Get
                Return Image("save1")
            End Get
        End Property

        Friend ReadOnly Property SplashNew() As Global.System.Drawing.Bitmap
            Get
                Return Image("SplashNew")
            End Get
        End Property

        Friend ReadOnly Property teamviwericon() As Global.System.Drawing.Bitmap
            Get
                Return Image("teamviwericon")
            End Get
        End Property

        Friend ReadOnly Property vertical_arrow_midum_4_01() As Global.System.Drawing.Bitmap
            Get
                Return Image("vertical_arrow_midum_4_01")
            End Get
        End Property

        Friend ReadOnly Property vertical_arrow_midum_4_011() As Global.System.Drawing.Bitmap
            Get
                Return Image("vertical_arrow_midum_4_011")
            End Get
        End Property

        Friend ReadOnly Property vertical_long_arrow__5_01() As Global.System.Drawing.Bitmap
            Get
                Return Image("vertical_long_arrow__5_01")
            End Get
        End Property

        Friend ReadOnly Property WordNew() As Global.System.Drawing.Bitmap
            Get
                Return Image("WordNew")
            End Get
        End Property

        Friend ReadOnly Property XBRL_C_I_POP_UP() As Global.System.Drawing.Bitmap
            Get
                Return Image("XBRL_C_I_POP_UP")
            End Get
        End Property
    End Module

    ' The font the forms give a field that must be filled in.
    Friend NotInheritable Class fonts
        Friend Shared ReadOnly Property ReqrdFont() As Global.System.Drawing.Font
            Get
                Return New Global.System.Drawing.Font(Global.System.Windows.Forms.Control.DefaultFont, Global.System.Drawing.FontStyle.Bold)
            End Get
        End Property
    End Class

    ' The colour of a Windows Forms window.
    Friend NotInheritable Class BSXBRL_Resources
        Friend Shared Function WF_Windows_BackColor() As Global.System.Drawing.Color
            Return Global.System.Drawing.SystemColors.Control
        End Function
    End Class
End Namespace
