''' <summary>Sheet naming of the fixed-asset forms (FrmfixedassetsL2015).</summary>
Partial Public Class GF
    ''' <summary>Gives a sheet (through its Name property) the new name.</summary>
    Public Shared Sub sheetnameRHS(ByRef name As String, ByVal newName As String)
        name = newName
    End Sub
End Class
