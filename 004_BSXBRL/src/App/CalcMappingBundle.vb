Namespace Global.App
    ''' <summary>What CalcGridMapping gets: the cell to fill and the two column names it maps between.</summary>
    Public Class CalcMappingBundle
        Public Cell1 As Object
        Public ColNameToAssign As String
        Public ColNameToRewrite As String
    End Class
End Namespace
