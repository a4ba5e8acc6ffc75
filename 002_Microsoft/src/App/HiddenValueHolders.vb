' The obfuscator's lookup tables (numbers, strings, colours, types) that these holders handed back
' are not part of the source. Each holder compiles and returns its type's empty value; nothing is
' decoded here.

''' <summary>Table of numeric constants: not part of the source.</summary>
Friend NotInheritable Class IndexLookup
    Public Shared Function ps(ByVal index As Integer) As Integer
        Return 0
    End Function
    Public Shared Function blp(ByVal index As Integer) As Double
        Return 0
    End Function
    Public Shared Function blo(ByVal index As Integer) As Single
        Return 0
    End Function
End Class

''' <summary>Table of strings: not part of the source.</summary>
Friend NotInheritable Class MethodNameTable
    Public Shared Function rr(ByVal index As Integer) As String
        Return ""
    End Function
End Class

''' <summary>Hidden folder name: not part of the source.</summary>
Friend NotInheritable Class FolderPath
    Public Shared ReadOnly Property WebChecklistFolder As String
        Get
            Return ""
        End Get
    End Property
End Class

''' <summary>Hidden colour: not part of the source.</summary>
Friend NotInheritable Class Holder074
    Public Shared Function ast() As System.Drawing.Color
        Return System.Drawing.Color.Empty
    End Function
End Class

''' <summary>Hidden colour: not part of the source.</summary>
Friend NotInheritable Class Holder141
    Public Shared Function axz() As System.Drawing.Color
        Return System.Drawing.Color.Empty
    End Function
End Class

''' <summary>Hidden colour: not part of the source.</summary>
Friend NotInheritable Class Holder257
    Public Shared Function bhd() As System.Drawing.Color
        Return System.Drawing.Color.Empty
    End Function
End Class

''' <summary>Hidden object lookup: not part of the source.</summary>
Friend NotInheritable Class Holder226
    Public Shared Function ber(ByVal type As System.Type) As Object
        Return Nothing
    End Function
End Class

''' <summary>Hidden type lookup: not part of the source.</summary>
Friend NotInheritable Class Holder236
    Public Shared Function bfl(ByVal id As System.Guid) As System.Type
        Return Nothing
    End Function
End Class

''' <summary>Hidden buffer: not part of the source.</summary>
Friend NotInheritable Class SingletonHolder25
    Public Shared Function bjt(ByVal size As Integer) As System.IO.MemoryStream
        Return Nothing
    End Function
End Class

''' <summary>Hidden lock object: not part of the source.</summary>
Friend NotInheritable Class SingletonHolder35
    Public Shared Function bkn() As Object
        Return Nothing
    End Function
End Class
