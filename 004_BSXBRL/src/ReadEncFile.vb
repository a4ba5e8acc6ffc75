Imports System.IO

Public Class ReadEncFile
    ' The key's value is not part of the source.
    Private Const AIC As String = ""
    ''' <summary>
    ''' 暗号化された文字列ファイルから文字列を取得する
    ''' </summary>
    ''' <param name="FilePath">ファイルパス</param>
    ''' <returns>対象文字列</returns>
    '''<example> 
    ''' <code>
    ''' Dim Encread As ReadEncFile = New ReadEncFile ‘インスタンス化
    '''	Dim TargetStr As String = Encread.EncRead("c:\Temp\aaa.txt") 'メソッドを呼ぶ
    '''	MsgBox(TargetStr) '結果を表示
    '''
    ''' </code>
    ''' </example>
    Public Function EncRead(ByVal FilePath As String) As String
        ' Only the last line survives the loop, so the file is expected to hold one encrypted
        ' line. An empty file leaves line as Nothing when it reaches Decrypt.
        Dim reader As StreamReader = File.OpenText(FilePath)
        Dim line As String = Nothing
        While (reader.Peek() <> -1)
            line = reader.ReadLine()
        End While
        reader.Close()
        Return CODEC.Decrypt(line, AIC)
    End Function

    ''' <summary>
    ''' 暗号化された文字列をファイルに書き込む
    ''' </summary>
    ''' <param name="Filepath">ファイルパス</param>
    ''' <param name="STR">書き込む文字列</param>
    '''<example> 
    ''' <code>
    ''' Dim Encread As ReadEncFile = New ReadEncFile ‘インスタンス
    '''	Encread.EncWrite("c:\Temp\aaa.txt","これは暗号化されます") 'メソッドを呼ぶ
    ''' </code>
    ''' </example>
    ''' <remarks>第１引数のファイルパスの間のディレクトリは存在しなければならない</remarks>
    Public Function EncWrite(ByVal Filepath As String, ByVal STR As String) As Object
        ' File.CreateText replaces any existing file, so afterwards the file holds just this one
        ' encrypted line, which is what EncRead reads back.
        Dim Astr As String = CODEC.Encrypt(STR, AIC)
        Dim sw As StreamWriter = File.CreateText(Filepath)
        sw.WriteLine(Astr)
        sw.Flush()
        sw.Close()
        ' Always returns Nothing.
        Return Nothing
    End Function
End Class
