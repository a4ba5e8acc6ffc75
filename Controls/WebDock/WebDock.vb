Namespace WebDock
    ''' <summary>The suite's docking names for the DockPanelSuite classes, so that its forms and
    ''' those written against DockPanelSuite dock into one panel.</summary>
    Public Class DockContent
        Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    End Class

    Public Class DockPanel
        Inherits WeifenLuo.WinFormsUI.Docking.DockPanel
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
