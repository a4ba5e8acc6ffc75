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

        ''' <summary>The machine's registration id: the hard-disk id from hdisk.dll, "" where it cannot be read.</summary>
        Public Function GetHardwareId() As String
            Try
                Return CStr(GetHardDiskId())
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Public Function blq() As String
            Return GetHardwareId()
        End Function

        ''' <summary>Mid with a zero-based start; "" past the end.</summary>
        Public Function fnMidStr(ByVal text As String, ByVal start As Integer, ByVal length As Integer) As String
            If start >= Len(text) Then Return ""
            Return Mid(text, start + 1, length)
        End Function

        ''' <summary>Scrambles a key segment: each digit becomes (digit Mod modValue) + keyNo, any other
        ''' character (200 Mod its code) + keyNo; the last five digits are kept.</summary>
        Public Function uf(ByVal keyValue As String, ByVal modValue As Integer, ByVal keyNo As Integer) As String
            Dim result As String = ""
            For i As Integer = 1 To Len(keyValue)
                Dim c As String = Mid(keyValue, i, 1)
                If IsNumeric(c) Then
                    result &= CStr(CInt(c) Mod modValue + keyNo)
                Else
                    result &= CStr(200 Mod Asc(c) + keyNo)
                End If
                If Len(result) > 5 Then result = Right(result, 5)
            Next
            Return result
        End Function

        ''' <summary>Combines a registration segment with a key segment, character by character, into
        ''' upper-case letters.</summary>
        Public Function ud(ByVal regPart As String, ByVal keyPart As String) As String
            Dim result As String = ""
            If Len(keyPart) = 0 Then Return ""
            For i As Integer = 1 To Len(regPart)
                Dim a As String = UCase(Mid(regPart, i, 1))
                Dim b As String = UCase(Mid(keyPart, (i - 1) Mod Len(keyPart) + 1, 1))
                result &= Chr(65 + (Asc(a) + Asc(b) + i) Mod 26)
            Next
            Return result
        End Function

        ''' <summary>The activation group expected for a registration group and a CD-key character.</summary>
        Public Function fnLeftStr(ByVal regGroup As String, ByVal cdKeyPart As String) As String
            Return ud(regGroup, cdKeyPart)
        End Function
    End Module
End Namespace
