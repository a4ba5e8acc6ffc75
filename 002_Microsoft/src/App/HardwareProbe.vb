Imports System.Xml.XPath
Imports System.Runtime.InteropServices

Namespace App
    Module HardwareProbe
        Public Declare Function GetKeyState Lib "user32" (ByVal virtualKey As Integer) As Integer
        Public Declare Function GetHardDiskId Lib "hdisk.dll" () As Long
        Private text1 As String
        Private text2, text3, text4, text5, text6, text7, text8, text9 As String
        ''' <summary>
        ''' Built at module initialization; if the lookup or cast fails, the whole module throws
        ''' TypeInitializationException.
        ''' </summary>
        Private fileSystem As Scripting.FileSystemObject = CType(Holder226.ber(Holder236.bfl(New Guid(MethodNameTable.rr(730)))), Scripting.FileSystemObject)
        ''' <summary>
        ''' One tooltip instance shared by every caller.
        ''' </summary>
        Public ToolTip As Microsoft.Web.WebUtil.webtooltip = New Microsoft.Web.WebUtil.webtooltip

        Public ProductKey As String
        Public ProductEdition As String
        Private process As Process
    End Module
End Namespace
