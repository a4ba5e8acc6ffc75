' Stand-in for RegistrationCommn.RegistrationClass, the maker's online licence client (not available).
' It always refuses: no year and no users are ever granted, online or from the saved file, and nothing is saved.
Public Class RegistrationClass
    Public Sub New(ByVal cdkey As String, ByVal regId As String)
    End Sub

    Public Sub GetSWActiveDetails(ByRef yr As Double, ByRef noOfUsr As Integer)
        yr = 0
        noOfUsr = 0
    End Sub

    Public Sub ReadRegistrationInfo(ByRef yr As Double, ByRef noOfUsr As Integer, ByVal path As String)
        yr = 0
        noOfUsr = 0
    End Sub

    Public Sub SaveRegistrationInfo(ByVal yr As Double, ByVal noOfUsr As Integer, ByVal path As String)
    End Sub
End Class
