Namespace Microsoft.Web.WebUtil
    ''' <summary>
    ''' Balloon or standard tooltip shown on demand over a window handle (CreateToolTip, Show, Destroy),
    ''' drawn by the Windows Forms ToolTip.
    ''' </summary>
    Public Class CBalloonToolTip
        Public Enum ttStyleEnum
            TTStandard = 0
            TTBalloon = 1
            ' Other spellings the forms use.
            Standard = 0
            ttStyleStandard = 0
            Balloon = 1
            eBalloon = 1
            ttBallon = 1
            Style_Balloon_Shadow = 1
        End Enum

        ''' <summary>Values match ToolTipIcon.</summary>
        Public Enum ttIconType
            TTNoIcon = 0
            TTIconInfo = 1
            TTIconWarning = 2
            TTIconError = 3
            ' Other spellings the forms use.
            NoIcon = 0
            None = 0
            TTNone = 0
            eNoIcon = 0
            ttIconNone = 0
            Info = 1
            InfoIcon = 1
            LLInfoIcon = 1
        End Enum

        Private m_Tip As ToolTip

        Public Property BackColor As Long
        Public Property ForeColor As Long
        Public Property Centered As Boolean
        Public Property DelayTime As Integer = 500
        Public Property VisibleTime As Integer = 5000
        Public Property Icon As ttIconType
        Public Property PopupOnDemand As Boolean = True
        Public Property Style As ttStyleEnum = ttStyleEnum.TTBalloon
        Public Property TipFont As System.Drawing.Font
        Public Property TipText As String
        Public Property Title As String

        ''' <summary>Prepares the tip for the window; without PopupOnDemand it also shows on hover.</summary>
        Public Function CreateToolTip(ByVal hWnd As Integer) As Boolean
            Dim owner As Control = Control.FromHandle(New IntPtr(hWnd))
            If owner Is Nothing Then Return False
            Destroy()
            m_Tip = New ToolTip()
            m_Tip.IsBalloon = (Style = ttStyleEnum.TTBalloon)
            m_Tip.ToolTipTitle = If(Title, "")
            m_Tip.ToolTipIcon = CType(Icon, ToolTipIcon)
            If DelayTime > 0 Then m_Tip.InitialDelay = DelayTime
            If Not PopupOnDemand Then m_Tip.SetToolTip(owner, TipText)
            Return True
        End Function

        ''' <summary>Shows the tip at (x, y) inside the window for VisibleTime milliseconds.</summary>
        Public Sub Show(ByVal x As Integer, ByVal y As Integer, ByVal hWnd As Integer)
            If m_Tip Is Nothing AndAlso Not CreateToolTip(hWnd) Then Return
            Dim owner As Control = Control.FromHandle(New IntPtr(hWnd))
            If owner Is Nothing Then Return
            m_Tip.Show(If(TipText, ""), owner, x, y, If(VisibleTime > 0, VisibleTime, 5000))
        End Sub

        Public Sub Destroy()
            If m_Tip IsNot Nothing Then
                m_Tip.Dispose()
                m_Tip = Nothing
            End If
        End Sub
    End Class
End Namespace
