' Restores a company from a zipped backup received as bytes and places its Access database files
' under the application folder. CheckIfCompExist writes the bytes to a new GUID-named folder under
' WxbrlTemp and checks every entry path before extracting the archive. It then reads the company
' name from Org.txt, and either reports that the company already exists or passes the same bytes
' on to RestoreComp. CopyMdb works separately, on files already in the application's Temp folder:
' it copies unit and company databases that carry a year tag into per-year Database folders under
' a new code. Both methods turn failures into a False result instead of letting exceptions escape.
Imports System.Data.OleDb
Imports Microsoft.Win32.Registry
Imports System.IO
Imports System.Security.AccessControl
Imports System.Windows.Forms

Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable


    ''' <summary>
    ''' Returns True only when IsCompExist finds the company named in the backup, and in that case
    ''' nothing is restored. False covers three cases: the backup was handed to RestoreComp, Org.txt
    ''' gave no name, or a step threw. In the last two cases errorMsg holds the reason. cmpNme is
    ''' set from the backup before the existence check.
    ''' </summary>
    Public Function CheckIfCompExist(ByVal bkp() As Byte, ByRef cmpNme As String, ByRef errorMsg As String) As Boolean

        Try
            ' A new GUID per call gives each request its own working folder, so repeated or
            ' concurrent calls do not extract over each other's files.
            Dim uID As String = Guid.NewGuid.ToString
            Dim di As DirectoryInfo = Directory.CreateDirectory(Application.StartupPath & "\WxbrlTemp\" & uID)
            ' Because the folder is unique, the archive can always be saved under the fixed name
            ' abc.zip.
            File.WriteAllBytes(di.FullName + "\abc.zip", bkp)

            ' End Using closes the archive before Org.txt is read, so only the extracted copy
            ' under Temp is used after this block.
            Using objZip As New Ionic.Zip.ZipFile(di.FullName + "\abc.zip")
            ' extractDir is normalised with GetFullPath so the prefix test below compares it in
            ' the same form as each resolved entry path.
            Dim extractDir As String = Path.GetFullPath(di.FullName + "\" & "Temp")
            For Each entry As Ionic.Zip.ZipEntry In objZip
                Dim target As String = Path.GetFullPath(Path.Combine(extractDir, entry.FileName))
                ' An entry is accepted only if its resolved path is the Temp folder itself or lies
                ' beneath it. The separator is appended so that a sibling such as TempX does not
                ' pass the prefix test. One entry outside the folder stops the whole restore
                ' before anything is extracted, and the IOException reaches the caller through the
                ' Catch below.
                If Not target.StartsWith(extractDir + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(target, extractDir, StringComparison.OrdinalIgnoreCase) Then
                    objZip.Dispose()
                    Throw New IOException("Invalid entry path in backup: " & entry.FileName)
                End If
            Next
            ' Existing files are overwritten without prompting. Since the folder is new, this only
            ' matters when the archive holds the same name twice.
            objZip.ExtractAll(di.FullName + "\" & "Temp", Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            End Using

            ' Org.txt holds fields separated by ^, and the company name is taken as the last
            ' non-empty field. For example, "12^Sample^" splits into {"12","Sample"} and gives
            ' "Sample". If the file is empty or holds only separators, the array is empty,
            ' indexing it throws, and the Catch turns that into False.
            Dim s() As String = File.ReadAllText(di.FullName & "\" & "Temp\Org.txt").Trim().Split(New String() {"^"}, System.StringSplitOptions.RemoveEmptyEntries)
            cmpNme = s(s.Length - 1)
            ' A field made only of spaces survives RemoveEmptyEntries, so the trimmed name is
            ' tested again here.
            If (cmpNme.Trim <> "") Then
                If (IsCompExist(cmpNme) = True) Then
                    Return True
                Else
                    ' The original backup bytes are passed on, not the extracted folder. The
                    ' result is False here as well, so the return value alone does not show
                    ' whether a restore ran.
                    RestoreComp(bkp, cmpNme, errorMsg, False)
                    Return False
                End If
            Else
                errorMsg = "No Company Found."
                Return False
            End If

        Catch ex As Exception
            ' Every failure, including the entry path check and the Org.txt read, is logged and
            ' reported through errorMsg instead of being rethrown.
            errorMsg = ex.Message
            WriteLog("CheckIfCompExist Err : " & errorMsg)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Copies the unit and company database files of company OrgCode from the application's Temp
    ''' folder into the year-specific Database folders, renaming them to NewOrgCode and dropping the
    ''' year tag. Returns True once all copies have been attempted without an exception, even if no
    ''' file matched. Any exception returns False with nothing logged, and files already copied stay
    ''' in place.
    ''' </summary>
    Private Function CopyMdb(ByVal OrgCode As Integer, ByVal NewOrgCode As Integer) As Boolean

        Try
            ' Only the top level of StartupPath\Temp is listed, which is a different folder from
            ' the GUID folder used by CheckIfCompExist.
            Dim dirFiles As String() = System.IO.Directory.GetFiles(Application.StartupPath & "\Temp")

            For Each dirName As String In dirFiles
                ' The trailing underscore keeps codes that share a prefix apart: with OrgCode 1, a
                ' file named Unit12_x.mdb(2015) is skipped. This test runs on the lower-cased
                ' path, so Unit and UNIT both match, while the year tags below are matched
                ' case-sensitively on the original path.
                If Not dirName.ToLower.Contains("\unit" & OrgCode & "_") Then Continue For
                ' Each branch handles one year tag from 2012 to 2026. A unit file with any other
                ' tag, or with none, is passed over without being copied.
                If dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2012)") Then
                    ' In every branch, the target keeps only the text after the last underscore of
                    ' the full path, then cuts the last six characters, which removes the "(YYYY)"
                    ' tag. For example, with OrgCode 5 and NewOrgCode 9,
                    ' Temp\Unit5_Stock.mdb(2015) becomes Database(2015)\Unit9_Stock.mdb. A name
                    ' like Unit5_A_B.mdb(2015) keeps only B and becomes Unit9_B.mdb.
                    Dim strTo As String = Application.StartupPath & "\Database(2012)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2013)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2013)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2014)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2014)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2015)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2015)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2016)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2016)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2017)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2017)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2018)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2018)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2019)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2019)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2020)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2020)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2021)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2021)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2022)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2022)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2023)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2023)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2024)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2024)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2025)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2025)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                ElseIf dirName.ToLower.Contains("\unit" & OrgCode) And dirName.Contains(".mdb(2026)") Then
                    Dim strTo As String = Application.StartupPath & "\Database(2026)\" & "Unit" & NewOrgCode & "_" & dirName.Substring(dirName.LastIndexOf("_") + 1)
                    GlobalVar.fso.CopyFile(dirName, strTo.Substring(0, strTo.Length - 6), True)
                End If
            Next


            ' Company files are looked up by exact name instead of by scanning.
            ' Temp\Comp{OrgCode}.mdb(YYYY) is copied to Database(YYYY)\Comp{NewOrgCode}.mdb for
            ' each year from 2012 to 2026. For example, Comp5.mdb(2020) becomes
            ' Database(2020)\Comp9.mdb.
            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2012)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2012)", Application.StartupPath & "\" & "Database(2012)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2013)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2013)", Application.StartupPath & "\" & "Database(2013)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2014)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2014)", Application.StartupPath & "\" & "Database(2014)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2015)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2015)", Application.StartupPath & "\" & "Database(2015)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2016)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2016)", Application.StartupPath & "\" & "Database(2016)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2017)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2017)", Application.StartupPath & "\" & "Database(2017)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2018)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2018)", Application.StartupPath & "\" & "Database(2018)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2019)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2019)", Application.StartupPath & "\" & "Database(2019)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2020)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2020)", Application.StartupPath & "\" & "Database(2020)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2021)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2021)", Application.StartupPath & "\" & "Database(2021)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2022)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2022)", Application.StartupPath & "\" & "Database(2022)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2023)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2023)", Application.StartupPath & "\" & "Database(2023)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2024)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2024)", Application.StartupPath & "\" & "Database(2024)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2025)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2025)", Application.StartupPath & "\" & "Database(2025)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2026)") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb(2026)", Application.StartupPath & "\" & "Database(2026)\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            ' An untagged Comp file goes to the plain Database folder instead of a year folder.
            If System.IO.File.Exists(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb") Then
                GlobalVar.fso.CopyFile(Application.StartupPath & "\" & "Temp" & "\" & "Comp" & OrgCode & ".mdb", Application.StartupPath & "\" & "Database\" & "Comp" & NewOrgCode & ".mdb", True)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
