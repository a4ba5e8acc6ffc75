''' <summary>
''' Shared start-up helpers (the splash imports this class).
''' </summary>
Public NotInheritable Class Cls_Common

    ''' <summary>
    ''' The start-up details the program was given: its command-line arguments without the program
    ''' path. The splash reads them as (0) an update file, (1) the RESTORE marker and (2) the company
    ''' to restore.
    ''' </summary>
    Public Shared Function GetSysDetProcessorID() As String()
        Return Environment.GetCommandLineArgs().Skip(1).ToArray()
    End Function
End Class
