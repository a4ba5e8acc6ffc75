Imports Microsoft.Win32

Namespace App
    Module RuntimeSettings
        Public DefaultText As String = ""
        ''' <summary>
        ''' Evaluated at module initialization; a lookup value CBool cannot convert throws.
        ''' </summary>
        Public ProbeEnabled As Boolean = CBool(IndexLookup.ps(8020))
        Public Name As String
        Public Value As String
        Public Tag As String
        Public DebugEnabled As Boolean = CBool(IndexLookup.ps(8024))

    End Module

End Namespace
