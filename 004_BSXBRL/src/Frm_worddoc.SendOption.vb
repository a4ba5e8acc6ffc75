''' <summary>
''' The open options Frm_Excel and ReoGridForm hand in. Declared in Frm_worddoc.vb, which is not in the
''' build yet; this piece (a copy of those lines) goes when that file comes in.
''' </summary>
Partial Public Class Frm_worddoc
    Private FormNo As Integer
    Private LoadMailClient As Boolean = False
    Private XBRLUploader As Boolean = False
    Private CreateDBCopy As Boolean = False
    Private AuthTagging As Boolean = False
    Private ISCSTTAG As Boolean = False
    Private Rebuild As Integer = 0

    Public Sub sendoption(ByVal optiontype As Integer, Optional ByVal form As Integer = 0)


        Me.FormNo = optiontype
        Rebuild = form
        If FormNo = 1 Then
            LoadMailClient = True
            XBRLUploader = False
            ISCSTTAG = False
            AuthTagging = False
            CreateDBCopy = False
        ElseIf FormNo = 2 Then
            ISCSTTAG = False
            LoadMailClient = False
            XBRLUploader = True
            AuthTagging = False
            CreateDBCopy = False
        ElseIf FormNo = 4 Then
            ISCSTTAG = False
            LoadMailClient = False
            XBRLUploader = False
            AuthTagging = False
            CreateDBCopy = False
        ElseIf FormNo = 5 Then
            ISCSTTAG = True
            LoadMailClient = False
            XBRLUploader = False
            AuthTagging = False
            CreateDBCopy = False
        Else
            LoadMailClient = False
            XBRLUploader = False
            ISCSTTAG = False
            AuthTagging = False
            CreateDBCopy = False
        End If


    End Sub

End Class
