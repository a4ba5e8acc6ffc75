' Writes zip archives from files on disk. ZipFile streams one file through WebZipOutStream, while
' ZipFile_Ionic and ZipFiles_Ionic_New add one or several files with Ionic.Zip and log the result.
' IsZipCorrepted reports an archive as bad when FileTest returns non-zero or throws.
Imports Web.Ziper.Zip
Imports System.IO
Imports Ionic.Zip

Partial Public Class clsZip

    Shared Sub ZipFile(ByVal sSourceDir As String, ByVal sFileName As String)
        ' The archive path is sFileName minus its last four characters plus ".zip", so
        ' "C:\out\data.xml" becomes "C:\out\data.zip"; the entry inside is named by sSourceDir.
        Dim objZos As WebZipOutStream = New WebZipOutStream(File.Create(Mid(sFileName, 1, Len(sFileName) - 4) & ".zip"))
        objZos.SetLevel(9)
        Dim buffer(2048) As Byte
        Dim objZe As WebZipEntry = New WebZipEntry(sSourceDir)
        objZe.DateTime = DateTime.Now
        objZos.PutNextEntry(objZe)
        Dim objFileToZip As FileStream = File.OpenRead(sFileName) 'Open file to ZIP.
        ' Seeded with a positive value only so the loop is entered; each Read then resets it, and
        ' the loop ends after a Read returns 0.
        Dim intLength As Integer = 1024
        Do While intLength > 0
            intLength = objFileToZip.Read(buffer, 0, buffer.Length)
            objZos.Write(buffer, 0, intLength)
        Loop
        objFileToZip.Close() 'Close file.
        objZos.CloseEntry()
        objZos.Close()
    End Sub

    Public Shared Sub ZipFile_Ionic(ByVal sSourceDir As String, ByVal sFileName As String)
        'This Function Make ZIP File using third Party .DLL file.
        Try
            Dim iExt As Integer
            iExt = sFileName.LastIndexOf("\")
            Dim ext As String
            ' ext is the folder part of sFileName, everything before the last backslash; with no
            ' backslash LastIndexOf gives -1, Substring throws, and the Catch ends the call with
            ' no archive written.
            ext = sFileName.Substring(0, iExt)

            Dim objZip As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile()
            Dim objZe As ZipEntry = objZip.AddFile(sFileName, "")
            ' Mid up to InStrRev keeps sSourceDir through its last dot, so "report.xml" becomes
            ' "report.zip" in that folder; with no dot InStrRev gives 0 and the name is just
            ' "zip".
            objZip.Save(ext & "\" & Mid(sSourceDir, 1, InStrRev(sSourceDir, ".")) & "zip")
            Call LogError.Log.WriteLogFile("Zip " & sSourceDir & " : " & sFileName)
            Call LogError.Log.WriteLogFile("Zip " & ext & "\" & Mid(sSourceDir, 1, InStrRev(sSourceDir, ".")) & "zip")
        Catch ex As Exception
        End Try

    End Sub
    Public Shared Sub ZipFiles_Ionic_New(ByVal sSourceFileList() As String, ByVal sZipFileName As String)
        'This Function Make ZIP File using third Party .DLL file.
        Try
            Dim objZip As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile()
            ' Nothing and empty entries are skipped, and AddFile with "" places each file at the
            ' archive root.
            For Each File As String In sSourceFileList
                If (File IsNot Nothing) Then
                    If (File <> "") Then
                        Dim objZe As ZipEntry = objZip.AddFile(File, "")
                    End If
                End If
            Next
            ' Whatever extension sZipFileName has is replaced, so "C:\out\pack.tmp" is saved as
            ' "C:\out\pack.zip".
            objZip.Save(System.IO.Path.GetDirectoryName(sZipFileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(sZipFileName) & ".zip")
            For Each File As String In sSourceFileList
                Call LogError.Log.WriteLogFile("Zip " + File)
            Next
            Call LogError.Log.WriteLogFile("Zip " + sZipFileName)
        Catch ex As Exception
            LogError.Log.WriteToErrorLogNew(ex)
            Call LogError.Log.WriteLogFile(Err.Number & " : " + Err.Description)
        End Try

    End Sub
    Public Shared Function IsZipCorrepted(ByVal PhysicalPath As String) As Boolean
        Try
            If (FileTest(PhysicalPath) <> 0) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Log.WriteToErrorLogNew(ex)
            Call LogError.Log.WriteLogFile(Err.Number & " : " + Err.Description)
            Return True
        End Try

    End Function

End Class
