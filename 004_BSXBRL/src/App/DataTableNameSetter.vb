Namespace Global.App
    Public NotInheritable Class DataTableNameSetter
        Public Shared Sub SetName(data, name)
            ' A DataSet gets DataSetName. Anything else is late-bound to TableName, so the object
            ' must have that property.
            If TypeOf data Is DataSet Then data.DataSetName = name Else data.TableName = name
        End Sub
        Public Shared Sub SetTableName(data, name)
            ' Same as SetName.
            SetName(data, name)
        End Sub
        Public Shared Sub Tag(data, name)
            ' Same as SetName.
            SetName(data, name)
        End Sub
        Public Shared Sub Apply(data, name)
            ' Same as SetName.
            SetName(data, name)
        End Sub
    End Class
End Namespace
