''' <summary>
''' Names Frm_CustomCalSchema reads bare. Its message table (RM) and numbered labels (LS) are not
''' part of the source: they read "".
''' </summary>
Public Module CustomCalNames
    ''' <summary>The grid column that holds a node's name.</summary>
    Public Const intNodeNameColumn As Integer = 0
    ''' <summary>The separator of a node path as TreeGridView.FullIndexPath writes it.</summary>
    Public Const intTagDelimiterNextLevel As String = "\"
    Public ReadOnly RM As New MessageTable

    Public Function LS(ByVal index As Integer) As String
        Return ""
    End Function

    Public Class MessageTable
        Public Function GetString(ByVal name As String) As String
            Return ""
        End Function
    End Class
End Module

''' <summary>The taxonomy database file names.</summary>
Public Class DBF
    Public Const Bassa_JJ As String = "Bassa_JJ"
    Public Const JJ As String = "JJ"
End Class

''' <summary>The axis a dimension lies on.</summary>
Public Enum AxisOrienation
    ROW
    COL
End Enum

Namespace Common_Lib
    Public NotInheritable Class WorkingDirectories
        ''' <summary>The folder the schema log is written to: the application folder.</summary>
        Public Shared ReadOnly Property InputDirectory As String
            Get
                Return Application.StartupPath
            End Get
        End Property
    End Class
End Namespace
