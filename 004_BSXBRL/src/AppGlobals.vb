''' <summary>
''' Application-wide flags and names the forms set and read.
''' </summary>
Public Module AppGlobals
    Public AccessCloudServer As Boolean
    Public AllowRunMain As Boolean
    Public BALSHEET_NOTES_ONLY As Integer

    Public ReadOnly Property ApplicationName As String
        Get
            Return Application.ProductName
        End Get
    End Property

    Public ReadOnly Property ApplicationPath As String
        Get
            Return Application.StartupPath
        End Get
    End Property
End Module
