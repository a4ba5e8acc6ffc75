Namespace Global.App
    ''' <summary>
    ''' The parameters and results carry no type, so they are Object and every member here is
    ''' resolved by late binding at run time.
    ''' </summary>
    Public NotInheritable Class ActiveRangeGetter
        ''' <summary>
        ''' Gives only the single active cell. GetActiveRange and GetActive return this same value.
        ''' </summary>
        Public Shared Function GetActiveCell(app)
            Return app.ActiveCell
        End Function
        Public Shared Function GetActiveRange(app)
            Return app.ActiveCell
        End Function
        ''' <summary>
        ''' Selection can span several cells, unlike ActiveCell.
        ''' </summary>
        Public Shared Function GetSelection(app)
            Return app.Selection
        End Function
        Public Shared Function GetActive(app)
            Return app.ActiveCell
        End Function
    End Class
End Namespace
