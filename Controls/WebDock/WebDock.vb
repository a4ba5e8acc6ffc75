Namespace WebDock
    ''' <summary>The suite's docking names for the DockPanelSuite classes, so that its forms and
    ''' those written against DockPanelSuite dock into one panel.</summary>
    Public Class DockContent
        Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    End Class

    Public Class DockPanel
        Inherits WeifenLuo.WinFormsUI.Docking.DockPanel

        Public Sub New()
            Theme = New DockTheme()
            ' The auto-hide strip spans the whole panel and hides through its Region, which Mono's
            ' child windows ignore: behind the docked windows it covers none of them.
            For Each strip As WeifenLuo.WinFormsUI.Docking.AutoHideStripBase In Controls.OfType(Of WeifenLuo.WinFormsUI.Docking.AutoHideStripBase)().ToList()
                strip.SendToBack()
            Next
        End Sub
    End Class

    ''' <summary>The theme the suite's panels dock with: DockPanelSuite's own built-in parts, since the
    ''' package refuses to show a DockContent in a panel left on its default theme.</summary>
    Public Class DockTheme
        Inherits WeifenLuo.WinFormsUI.Docking.ThemeBase

        Public Sub New()
            Using panel As New WeifenLuo.WinFormsUI.Docking.DockPanel()
                Dim parts As WeifenLuo.WinFormsUI.Docking.DockPanelExtender = panel.Theme.Extender
                Extender.AutoHideStripFactory = parts.AutoHideStripFactory
                Extender.AutoHideWindowFactory = parts.AutoHideWindowFactory
                Extender.DockIndicatorFactory = parts.DockIndicatorFactory
                Extender.DockOutlineFactory = parts.DockOutlineFactory
                Extender.DockPaneCaptionFactory = parts.DockPaneCaptionFactory
                Extender.DockPaneSplitterControlFactory = parts.DockPaneSplitterControlFactory
                Extender.DockPaneStripFactory = parts.DockPaneStripFactory
                Extender.DockWindowFactory = parts.DockWindowFactory
                Extender.PaneIndicatorFactory = parts.PaneIndicatorFactory
                Extender.PanelIndicatorFactory = parts.PanelIndicatorFactory
                Extender.WindowSplitterControlFactory = parts.WindowSplitterControlFactory
            End Using
        End Sub
    End Class

    Public Enum DockState
        Unknown = WeifenLuo.WinFormsUI.Docking.DockState.Unknown
        Float = WeifenLuo.WinFormsUI.Docking.DockState.Float
        DockTopAutoHide = WeifenLuo.WinFormsUI.Docking.DockState.DockTopAutoHide
        DockLeftAutoHide = WeifenLuo.WinFormsUI.Docking.DockState.DockLeftAutoHide
        DockBottomAutoHide = WeifenLuo.WinFormsUI.Docking.DockState.DockBottomAutoHide
        DockRightAutoHide = WeifenLuo.WinFormsUI.Docking.DockState.DockRightAutoHide
        Document = WeifenLuo.WinFormsUI.Docking.DockState.Document
        DockTop = WeifenLuo.WinFormsUI.Docking.DockState.DockTop
        DockLeft = WeifenLuo.WinFormsUI.Docking.DockState.DockLeft
        DockBottom = WeifenLuo.WinFormsUI.Docking.DockState.DockBottom
        DockRight = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        Hidden = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
    End Enum
End Namespace
