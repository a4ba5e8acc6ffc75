' Stand-in for System.Data.OleDb.OleDbDataReader: the rows of a SQLite reader.
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public Class OleDbDataReader
    Inherits DbDataReader

    Private ReadOnly r As SqliteDataReader

    Friend Sub New(ByVal reader As SqliteDataReader)
        r = reader
    End Sub

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return r.Depth
        End Get
    End Property
    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return r.FieldCount
        End Get
    End Property
    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            Return r.HasRows
        End Get
    End Property
    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return r.IsClosed
        End Get
    End Property
    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Return r.RecordsAffected
        End Get
    End Property
    Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return r(ordinal)
        End Get
    End Property
    Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return r(name)
        End Get
    End Property

    Public Overrides Sub Close()
        r.Close()
    End Sub
    Public Overrides Function Read() As Boolean
        Return r.Read()
    End Function
    Public Overrides Function NextResult() As Boolean
        Return r.NextResult()
    End Function
    Public Overrides Function GetSchemaTable() As DataTable
        Return r.GetSchemaTable()
    End Function
    Public Overrides Function GetEnumerator() As IEnumerator
        Return New DbEnumerator(Me)
    End Function
    Public Overrides Function GetName(ByVal ordinal As Integer) As String
        Return r.GetName(ordinal)
    End Function
    Public Overrides Function GetOrdinal(ByVal name As String) As Integer
        Return r.GetOrdinal(name)
    End Function
    ''' <summary>
    ''' This gives SQLite's name for the column type. The real reader gives an OLE DB name of the
    ''' DBTYPE_ kind.
    ''' </summary>
    Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
        Return r.GetDataTypeName(ordinal)
    End Function
    ''' <summary>
    ''' The .NET type here follows Mono.Data.Sqlite's mapping of the SQLite column, not Jet's. The
    ''' same column may therefore report another type, for instance Int64 where Jet's Long Integer
    ''' gives Int32.
    ''' </summary>
    Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
        Return r.GetFieldType(ordinal)
    End Function
    Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
        Return r.GetValue(ordinal)
    End Function
    Public Overrides Function GetValues(ByVal values() As Object) As Integer
        Return r.GetValues(values)
    End Function
    Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
        Return r.IsDBNull(ordinal)
    End Function
    Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
        Return r.GetBoolean(ordinal)
    End Function
    Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
        Return r.GetByte(ordinal)
    End Function
    Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return r.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function
    Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
        Return r.GetChar(ordinal)
    End Function
    Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return r.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function
    Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
        Return r.GetDateTime(ordinal)
    End Function
    Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
        Return r.GetDecimal(ordinal)
    End Function
    Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
        Return r.GetDouble(ordinal)
    End Function
    Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
        Return r.GetFloat(ordinal)
    End Function
    Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
        Return r.GetGuid(ordinal)
    End Function
    Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
        Return r.GetInt16(ordinal)
    End Function
    Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
        Return r.GetInt32(ordinal)
    End Function
    Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
        Return r.GetInt64(ordinal)
    End Function
    Public Overrides Function GetString(ByVal ordinal As Integer) As String
        Return r.GetString(ordinal)
    End Function
End Class
