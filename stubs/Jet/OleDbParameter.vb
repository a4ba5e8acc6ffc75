' Stand-in for System.Data.OleDb.OleDbParameter, OleDbParameterCollection and OleDbType. As with Jet, the
' parameters are bound by position: the name does not matter, the order does.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common

' The OLE DB type codes (DBTYPE_*) the suite names.
Public Enum OleDbType
    ''' <summary>
    ''' This holds only a few members of the real OleDbType enumeration, which also has Boolean,
    ''' Date, Currency, Guid and more.
    ''' </summary>
    [Integer] = 3
    [Double] = 5
    [Decimal] = 14
    BigInt = 20
    [Char] = 129
    Numeric = 131
    VarChar = 200
    VarWChar = 202
End Enum

Public Class OleDbParameter
    Inherits DbParameter

    Private _value As Object
    Private _type As OleDbType = OleDbType.VarWChar
    Private _typeSet As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal name As String, ByVal value As Object)
        ParameterName = name
        Me.Value = value
    End Sub

    Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
        ParameterName = name
        OleDbType = dataType
    End Sub

    Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer)
        Me.New(name, dataType)
        Me.Size = size
    End Sub

    Public Property OleDbType As OleDbType
        Get
            Return _type
        End Get
        Set(ByVal value As OleDbType)
            _type = value
            _typeSet = True
        End Set
    End Property

    Public Overrides Property Value As Object
        Get
            Return _value
        End Get
        Set(ByVal value As Object)
            _value = value
        End Set
    End Property

    ''' <summary>The value as the column type asks for it, as Jet converts it (text for the text types, and so on).</summary>
    Friend Function BoundValue() As Object
        If _value Is Nothing OrElse TypeOf _value Is DBNull Then Return DBNull.Value
        If Not _typeSet Then Return _value
        Try
            Select Case _type
                Case OleDbType.VarChar, OleDbType.VarWChar, OleDbType.Char
                    If TypeOf _value Is Date Then Return _value
                    Return Convert.ToString(_value, Globalization.CultureInfo.CurrentCulture)
                Case OleDbType.Integer : Return Convert.ToInt32(_value)
                Case OleDbType.BigInt : Return Convert.ToInt64(_value)
                Case OleDbType.Double : Return Convert.ToDouble(_value)
                Case OleDbType.Decimal, OleDbType.Numeric : Return Convert.ToDecimal(_value)
            End Select
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' A conversion failure throws InvalidOperationException here. Jet reports this message
            ' with an OleDbException.
            Throw New InvalidOperationException("Data type mismatch in criteria expression.", ex)
        End Try
        Return _value
    End Function

    ''' <summary>
    ''' DbType here is a plain property apart from OleDbType, so setting either leaves the other
    ''' unchanged. The real parameter keeps the two in step.
    ''' </summary>
    Public Overrides Property DbType As DbType = DbType.String
    Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
    Public Overrides Property IsNullable As Boolean
    Public Overrides Property ParameterName As String = ""
    Public Overrides Property Size As Integer
    Public Overrides Property SourceColumn As String = ""
    Public Overrides Property SourceColumnNullMapping As Boolean
    Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current

    Public Overrides Sub ResetDbType()
        DbType = DbType.String
    End Sub
End Class

Public Class OleDbParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly _list As New List(Of OleDbParameter)

    Public Overloads Function Add(ByVal parameter As OleDbParameter) As OleDbParameter
        ' The same parameter object may be added twice, or to several collections, here. The real
        ' collection throws ArgumentException when a parameter already belongs to a collection.
        _list.Add(parameter)
        Return parameter
    End Function

    Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType) As OleDbParameter
        Return Add(New OleDbParameter(name, dataType))
    End Function

    Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer) As OleDbParameter
        Return Add(New OleDbParameter(name, dataType, size))
    End Function

    Public Overloads Function Add(ByVal name As String, ByVal value As Object) As OleDbParameter
        Return Add(New OleDbParameter(name, value))
    End Function

    Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
        Return Add(New OleDbParameter(name, value))
    End Function

    Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
        Get
            Return _list(index)
        End Get
        Set(ByVal value As OleDbParameter)
            _list(index) = value
        End Set
    End Property

    Default Public Shadows Property Item(ByVal name As String) As OleDbParameter
        Get
            Dim i As Integer = IndexOf(name)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & name & "' is not contained by this OleDbParameterCollection.")
            Return _list(i)
        End Get
        Set(ByVal value As OleDbParameter)
            ' An unknown name gives ArgumentOutOfRangeException from the list here, as does
            ' RemoveAt by name. The real collection throws IndexOutOfRangeException.
            _list(IndexOf(name)) = value
        End Set
    End Property

    Friend Function Values() As List(Of Object)
        Dim v As New List(Of Object)
        For Each p As OleDbParameter In _list
            v.Add(p.BoundValue())
        Next
        Return v
    End Function

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Public Overrides ReadOnly Property SyncRoot As Object
        Get
            Return _list
        End Get
    End Property

    Public Overloads Overrides Function Add(ByVal value As Object) As Integer
        _list.Add(CType(value, OleDbParameter))
        Return _list.Count - 1
    End Function

    Public Overrides Sub AddRange(ByVal values As Array)
        For Each v As Object In values
            Add(v)
        Next
    End Sub

    Public Overrides Sub Clear()
        _list.Clear()
    End Sub

    Public Overrides Function Contains(ByVal value As Object) As Boolean
        Return _list.Contains(TryCast(value, OleDbParameter))
    End Function

    Public Overrides Function Contains(ByVal value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
        CType(_list, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return _list.GetEnumerator()
    End Function

    Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
        Return _list(index)
    End Function

    Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
        Return Item(parameterName)
    End Function

    Public Overrides Function IndexOf(ByVal value As Object) As Integer
        Return _list.IndexOf(TryCast(value, OleDbParameter))
    End Function

    Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
        Return _list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
        _list.Insert(index, CType(value, OleDbParameter))
    End Sub

    Public Overrides Sub Remove(ByVal value As Object)
        _list.Remove(CType(value, OleDbParameter))
    End Sub

    Public Overrides Sub RemoveAt(ByVal index As Integer)
        _list.RemoveAt(index)
    End Sub

    Public Overrides Sub RemoveAt(ByVal parameterName As String)
        _list.RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
        _list(index) = CType(value, OleDbParameter)
    End Sub

    Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
        _list(IndexOf(parameterName)) = CType(value, OleDbParameter)
    End Sub
End Class
