Namespace Global.GxpLite
    ''' <summary>
    ''' Has no state of its own.
    ''' </summary>
    Public NotInheritable Class BrsGlobals
        ''' <summary>The user logged in.</summary>
        Public Shared ReadOnly Property UserName As String
            Get
                ' Reads AppSettings on every access, so any change there is seen immediately.
                Return App.AppSettings.UserName
            End Get
        End Property
    End Class
End Namespace
