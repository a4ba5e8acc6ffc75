Partial Public Class Frm_Splash
    ''' <summary>The live-update values LiveUpdate.xml names besides the version, size and build.</summary>
    Private NotInheritable Class LiveUpdateProperties
        Public LiveexeName As String = ""
        Public LiveDate As String = ""
    End Class

    Private _iniClsCommonProperties As New LiveUpdateProperties()

    ''' <summary>True when this program is not older than the live-update version LiveUpdate.xml records.</summary>
    Private Function Compare_Version() As Boolean
        Return Val(Application.ProductVersion) >= AppSettings.LiveUpdateVersion
    End Function
End Class
