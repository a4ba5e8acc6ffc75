Namespace Global.App
    Public NotInheritable Class ToolTipTextSetter
        ''' <summary>
        ''' Both members set ToolTipTitle, the bold heading above each tip's text, and leave the
        ''' text itself alone.
        ''' </summary>
        Public Shared Sub SetText(tip, text)
            tip.ToolTipTitle = text
        End Sub
        Public Shared Sub SetTitle(tip, text)
            tip.ToolTipTitle = text
        End Sub
    End Class
End Namespace
