Option Strict On
Option Explicit On


Imports BSXBRL
Namespace Global.App

    Friend Class SecondaryComponent
        Inherits Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(CType(ManifestKeyHolder.GetInt(0), Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode))
            Me.IsSingleInstance = ManifestKeyHolder.GetInt(4) <> 0
            Me.EnableVisualStyles = ManifestKeyHolder.GetInt(8) <> 0
            Me.SaveMySettingsOnExit = ManifestKeyHolder.GetInt(12) <> 0
            Me.ShutdownStyle = CType(ManifestKeyHolder.GetInt(16), Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode)
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.BSXBRL.My.MyProject.Forms.Frm_Splash
        End Sub

        <Global.System.STAThread()> _
        Friend Shared Sub Main(ByVal args As String())
            Call New SecondaryComponent().Run(args)
        End Sub
    End Class
End Namespace
