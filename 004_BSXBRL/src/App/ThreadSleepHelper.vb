Namespace Global.App
    Public NotInheritable Class ThreadSleepHelper
        ''' <summary>
        ''' CInt rounds half to even, so 2.5 gives 2; 0 gives up the time slice, -1 waits forever
        ''' and other negatives throw.
        ''' </summary>
        Public Shared Sub Sleep(milliseconds)
            System.Threading.Thread.Sleep(CInt(milliseconds))
        End Sub
        ''' <summary>
        ''' Wait, Pause, SetProgress and SetStatus only sleep, and each blocks the calling thread.
        ''' </summary>
        Public Shared Sub Wait(milliseconds)
            Sleep(milliseconds)
        End Sub
        Public Shared Sub Pause(milliseconds)
            Sleep(milliseconds)
        End Sub
        Public Shared Sub SetProgress(milliseconds)
            Sleep(milliseconds)
        End Sub
        Public Shared Sub SetStatus(milliseconds)
            Sleep(milliseconds)
        End Sub
    End Class
End Namespace
