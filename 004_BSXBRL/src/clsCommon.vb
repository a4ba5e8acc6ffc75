''' <summary>
''' Folder and settings-file helpers of the start-up code.
''' </summary>
Public NotInheritable Class clsCommon

    ''' <summary>The program folder.</summary>
    Public Shared ReadOnly Property Location As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>Removes the folder with everything in it; a missing folder is left alone.</summary>
    Public Shared Sub DeleteFolder(ByVal path As String)
        If IO.Directory.Exists(path) Then IO.Directory.Delete(path, True)
    End Sub

    Public Shared Function GetXmlDoc() As Xml.XmlDocument
        Return New Xml.XmlDocument()
    End Function

    Public Shared Sub LoadXmlDocument(ByVal doc As Xml.XmlDocument, ByVal path As String)
        doc.Load(path)
    End Sub

    ''' <summary>The text of the first node found, or "" when there is none.</summary>
    Public Shared Function GetNodeValue(ByVal nodes As Xml.XmlNodeList) As String
        If nodes Is Nothing OrElse nodes.Count = 0 Then Return ""
        Return nodes(0).InnerText
    End Function

    ''' <summary>The value the settings file gives, or the current one when the file gives none.</summary>
    Public Shared Function GetCurrentAppConfigValue(ByVal current As Object, ByVal fromFile As String) As Object
        If String.IsNullOrEmpty(fromFile) Then Return current
        Return fromFile
    End Function

    Public Shared Function ConvertToDouble(ByVal value As Object) As Double
        Return Val(CStr(value))
    End Function

    Public Shared Function ConvertToSingle(ByVal value As Object) As Single
        Return CSng(Val(CStr(value)))
    End Function

    Public Shared Function ConvertToInt64(ByVal value As Object) As Long
        Return CLng(Val(CStr(value)))
    End Function

    Public Shared Function ConvertTostring(ByVal value As Object) As String
        Return CStr(value)
    End Function
End Class
