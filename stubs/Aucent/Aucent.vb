' Stand-in for the Aucent XBRL SDK types the callers name (Aucent.MAX.AXE; not served here): a context scenario
' (one dimension member: its type and name) and the instance-test type. Only the members the callers use.
Namespace Aucent.MAX.AXE.Common.Data
    Public Class Scenario
        Public Property ValueType As String = ""
        Public Property ValueName As String = ""
        Public Property Dimension As String = ""
        Public Sub New()
        End Sub
        Public Sub New(ByVal valueType As String, ByVal valueName As String)
            Me.ValueType = valueType
            Me.ValueName = valueName
        End Sub
    End Class
End Namespace

Namespace Aucent.MAX.AXE.XBRLParser.TestInstance
    ''' <summary>An instance-document validation run (the callers only keep one).</summary>
    Public Class TestInstance
    End Class
End Namespace
