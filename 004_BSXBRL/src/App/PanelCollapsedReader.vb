Namespace Global.App
    Public NotInheritable Class PanelCollapsedReader
        ''' <summary>
        ''' GetValue, IsPanelCollapsed and IsCollapsed all report Panel1Collapsed. PanelCollapser
        ''' sets Panel2Collapsed instead, so these methods never reflect what it sets.
        ''' </summary>
        Public Shared Function GetValue(splitContainer As Object) As Boolean
            Return splitContainer.Panel1Collapsed
        End Function
        Public Shared Function IsPanelCollapsed(splitContainer As Object) As Boolean
            Return splitContainer.Panel1Collapsed
        End Function
        Public Shared Function IsCollapsed(splitContainer As Object) As Boolean
            Return splitContainer.Panel1Collapsed
        End Function
    End Class
End Namespace
