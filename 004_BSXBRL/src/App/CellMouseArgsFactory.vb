' Builds the grid's mouse event arguments (the type lives next to the worksheet's type) from the parts the callers pass.
Namespace Global.App
    Public NotInheritable Class CellMouseArgsFactory
        Public Shared Function CreateMouseArgs(worksheet As Object, cell As Object, relativePosition As Object, absolutePosition As Object, buttons As Object, clicks As Object) As Object
            Return Activator.CreateInstance(worksheet.GetType().Assembly.GetType("unvell.ReoGrid.Events.CellMouseEventArgs"), worksheet, cell, relativePosition, absolutePosition, buttons, clicks)
        End Function
    End Class
End Namespace
