''' <summary>
''' Turns arbitrary values, including database nulls, booleans and numbers, into strings, and
''' prepares text for SQL literals by trimming it and doubling single quotes. AssignDatabasepChar
''' relies on NullCheckString, so nulls become empty strings before escaping. CompressFolder zips a
''' whole directory into one archive.
''' </summary>
Module Glb_Functions
    Public Function NullCheckString(ByVal NewVal) As String
        If TypeOf (NewVal) Is System.DBNull Then
            NullCheckString = ""
        ElseIf NewVal Is Nothing Then
            NullCheckString = ""
        ElseIf TypeOf (NewVal) Is String Then
            NullCheckString = NewVal
        ElseIf TypeOf (NewVal) Is Boolean Then
            ' Booleans become "1" or "0" rather than "True" or "False".
            If NewVal = True Then
                NullCheckString = "1"
            Else
                NullCheckString = "0"
            End If
        ElseIf TypeOf (NewVal) Is Integer Or TypeOf (NewVal) Is Decimal Or TypeOf (NewVal) Is Long _
            Or TypeOf (NewVal) Is Double Or TypeOf (NewVal) Is Single Or TypeOf (NewVal) Is Int64 _
            Or TypeOf (NewVal) Is Int32 Or TypeOf (NewVal) Is Int16 Then
            Dim res As Double = Val(NewVal)
            ' Rounds to four decimals through an invariant-culture string: 2.123456 gives "2.1235"
            ' and then 2.1235, while 3 gives "3.0000" and then 3, printed as "3".
            res = Val(res.ToString("#0.0000", System.Globalization.CultureInfo.InvariantCulture))
            NullCheckString = res.ToString
        Else
            NullCheckString = NewVal.ToString
        End If
    End Function
    Public Sub CompressFolder(ByVal SourceFolder As String, ByVal DestinationPath As String)
        Try
            Using zip As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile
            Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(SourceFolder)
            ' An empty archive path puts the folder's contents at the zip root instead of under
            ' the folder's own name.
            zip.AddDirectory(SourceFolder, "")
            zip.Save(DestinationPath)
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Function AssignDatabasepChar(ByVal StrValue) As String
        StrValue = NullCheckString(StrValue).Trim
        ' Doubling quotes keeps a value such as O'Brien, which becomes O''Brien, inside one SQL
        ' string literal.
        StrValue = StrValue.Replace("'", "''")
        AssignDatabasepChar = StrValue.ToString
    End Function
End Module
