Imports BSXBRL
Namespace Global.App
Friend Module LocaleNative

    Public Const FirstLimit = 31 '0x1f
    Public Const SecondLimit = 26
    ''' <summary>
    ''' Masks to the low 16 bits, for example &amp;H12345 And MaskValue gives &amp;H2345.
    ''' </summary>
    Public Const MaskValue = &HFFFFL '65535

    Private Const ReservedValue = 1

    ''' <summary>
    ''' Declare without Unicode passes String as ANSI, which matches the A entry point.
    ''' </summary>
    Public Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As UInteger, ByVal LCType As UInteger, ByVal lpLCData As String) As Boolean

    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer

    ''' <summary>
    ''' Overloads are chosen by argument type.
    ''' </summary>
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Declare Function EnumDateFormats Lib "KERNEL32" Alias "EnumDateFormatsA" (ByVal lpDateFormatEnumProc As Integer, ByVal Locale As Integer, ByVal dwFlags As Integer) As Integer

    Public Declare Function GetSystemDefaultLcid Lib "kernel32" Alias "GetSystemDefaultLCID" () As Integer

    Public Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpszValue As String) As Integer

End Module

End Namespace
