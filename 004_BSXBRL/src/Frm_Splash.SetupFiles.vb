' Performs startup housekeeping on the folders and XML settings files under RootPath. MoveFiles
' relocates a fixed list of folders: each existing source is copied into its target with
' overwrite, then removed. LoadAssemblyInfo finishes pending shortcut and executable copies and
' reads the LiveUpdate, HelpUpdate and PatchUpdate XML files into AppSettings and
' _iniClsCommonProperties. When a read fails, it rewrites that file through the matching create
' method; it then relocates three more folders and calls Register32Files. The create methods build
' each file line by line with a builder taken from strBuilderPool and overwrite the target file.
' MoveFiles and LoadAssemblyInfo both touch Temp, LiveUpdate and User_Instances, so the order in
' which callers run them decides what each one finds.
Imports System.IO
Imports System.Xml

Partial Public Class Frm_Splash
    Inherits Form


    ''' <summary>
    ''' Each block is one source-to-target relocation. CopyDirectory with overwrite True merges into
    ''' a target that already exists: files with the same name are replaced, and other files already
    ''' in the target stay. The first thirteen moves each have their own Try, so a failure skips
    ''' only that pair and the next move still runs. Sources that don't exist are passed over
    ''' without error.
    ''' </summary>
    Public Sub MoveFiles()
        Try
            ' Once this move has run, LoadAssemblyInfo's later check for LiveUpdate\TaxDoc.exe no
            ' longer finds the folder. Whether the executable gets copied out therefore depends on
            ' which method runs first.
            If System.IO.Directory.Exists(RootPath & "\LiveUpdate") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\LiveUpdate", RootPath & "\ZipFiles", True)
                ' The delete runs only after CopyDirectory returns. If the copy throws, the old folder
                ' is kept and the error is logged.
                clsCommon.DeleteFolder(RootPath & "\LiveUpdate")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            ' Temp is also the folder whose presence gates the TaxDoc.lnk copy in
            ' LoadAssemblyInfo, so moving it here turns that step off.
            If System.IO.Directory.Exists(RootPath & "\Temp") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Temp", RootPath & "\EMD2012", True)
                clsCommon.DeleteFolder(RootPath & "\Temp")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\Download") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Download", RootPath & "\Entity", True)
                clsCommon.DeleteFolder(RootPath & "\Download")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\Import") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Import", RootPath & "\Error Trace", True)
                clsCommon.DeleteFolder(RootPath & "\Import")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\Reports") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Reports", RootPath & "\Statndards", True)
                clsCommon.DeleteFolder(RootPath & "\Reports")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            ' User_Instances is the same folder LoadAssemblyInfo fills from New_Instances.
            ' Depending on call order, those instances either stay there or are carried on into
            ' UserData by this move.
            If System.IO.Directory.Exists(RootPath & "\User_Instances") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\User_Instances", RootPath & "\UserData", True)
                clsCommon.DeleteFolder(RootPath & "\User_Instances")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\TEMPLATE") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\TEMPLATE", RootPath & "\Templates", True)
                clsCommon.DeleteFolder(RootPath & "\TEMPLATE")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\Net_Connection") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Net_Connection", RootPath & "\Connectivity", True)
                clsCommon.DeleteFolder(RootPath & "\Net_Connection")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\IMPORT_EXPORT_DTS") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\IMPORT_EXPORT_DTS", RootPath & "\DTS", True)
                clsCommon.DeleteFolder(RootPath & "\IMPORT_EXPORT_DTS")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\SXBRL_TOOL") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\SXBRL_TOOL", RootPath & "\ToolSetting_SXBRL", True)
                clsCommon.DeleteFolder(RootPath & "\SXBRL_TOOL")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\New_Import_Files") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\New_Import_Files", RootPath & "\SXBRL_Input_File", True)
                clsCommon.DeleteFolder(RootPath & "\New_Import_Files")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\ExcelExport") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\ExcelExport", RootPath & "\ExcelExports", True)
                clsCommon.DeleteFolder(RootPath & "\ExcelExport")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        Try
            If System.IO.Directory.Exists(RootPath & "\EMD_XVIIEW_STYLE_SHEET") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\EMD_XVIIEW_STYLE_SHEET", RootPath & "\Schemas", True)
                clsCommon.DeleteFolder(RootPath & "\EMD_XVIIEW_STYLE_SHEET")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

        ' From here on, all eighteen moves share one Try. If any copy or delete throws, every move
        ' after it in this block is skipped, while moves already done stay done. The skipped
        ' sources remain in place for a later call.
        Try
            If System.IO.Directory.Exists(RootPath & "\Delete") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Delete", RootPath & "\Recycle.Bin", True)
                clsCommon.DeleteFolder(RootPath & "\Delete")
            End If

            If System.IO.Directory.Exists(RootPath & "\CA_ENTITIY_STYLE") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\CA_ENTITIY_STYLE", RootPath & "\EntityData", True)
                clsCommon.DeleteFolder(RootPath & "\CA_ENTITIY_STYLE")
            End If

            If System.IO.Directory.Exists(RootPath & "\VaultFiles") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\VaultFiles", RootPath & "\AllFiles", True)
                clsCommon.DeleteFolder(RootPath & "\VaultFiles")
            End If

            If System.IO.Directory.Exists(RootPath & "\SHARE_DATA") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\SHARE_DATA", RootPath & "\ShareData", True)
                clsCommon.DeleteFolder(RootPath & "\SHARE_DATA")
            End If
            If System.IO.Directory.Exists(RootPath & "\TAXONOMY_DATA") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\TAXONOMY_DATA", RootPath & "\TaxonomyData", True)
                clsCommon.DeleteFolder(RootPath & "\TAXONOMY_DATA")
            End If
            ' Setting is not moved: CreateFolderStructure makes it on every start and
            ' frm_ReportVars keeps its files there.
            If System.IO.Directory.Exists(RootPath & "\TEMP_STORAGE") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\TEMP_STORAGE", RootPath & "\StorageTemp", True)
                clsCommon.DeleteFolder(RootPath & "\TEMP_STORAGE")
            End If

            If System.IO.Directory.Exists(RootPath & "\Schema") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Schema", RootPath & "\Taxonomy", True)
                clsCommon.DeleteFolder(RootPath & "\Schema")
            End If
            If System.IO.Directory.Exists(RootPath & "\Data_Store") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Data_Store", RootPath & "\Upload_Data", True)
                clsCommon.DeleteFolder(RootPath & "\Data_Store")
            End If
            If System.IO.Directory.Exists(RootPath & "\Local_Data") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Local_Data", RootPath & "\LocalData", True)
                clsCommon.DeleteFolder(RootPath & "\Local_Data")
            End If
            If System.IO.Directory.Exists(RootPath & "\LocalDismeData") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\LocalDismeData", RootPath & "\Dramformat_Dime", True)
                clsCommon.DeleteFolder(RootPath & "\LocalDismeData")
            End If
            If System.IO.Directory.Exists(RootPath & "\Error_Log") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Error_Log", RootPath & "\Db_Generator", True)
                clsCommon.DeleteFolder(RootPath & "\Error_Log")
            End If
            If System.IO.Directory.Exists(RootPath & "\XVIEW_FILES") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\XVIEW_FILES", RootPath & "\XVIEV_FILES", True)
                clsCommon.DeleteFolder(RootPath & "\XVIEW_FILES")
            End If
            If System.IO.Directory.Exists(RootPath & "\XBRL_DOCUMENTS") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\XBRL_DOCUMENTS", RootPath & "\XBRL_Documents", True)
                clsCommon.DeleteFolder(RootPath & "\XBRL_DOCUMENTS")
            End If
            If System.IO.Directory.Exists(RootPath & "\IFRS") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\IFRS", RootPath & "\IFRS_IN_XBRL", True)
                clsCommon.DeleteFolder(RootPath & "\IFRS")
            End If

            If System.IO.Directory.Exists(RootPath & "\SXBRL_INPUT") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\SXBRL_INPUT", RootPath & "\Vault", True)
                clsCommon.DeleteFolder(RootPath & "\SXBRL_INPUT")
            End If
            If System.IO.Directory.Exists(RootPath & "\SXBRL_OUTPUT") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\SXBRL_OUTPUT", RootPath & "\SXBRL_OUTPUT1", True)
                clsCommon.DeleteFolder(RootPath & "\SXBRL_OUTPUT")
            End If

            If System.IO.Directory.Exists(RootPath & "\Excel_Boilerplate") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Excel_Boilerplate", RootPath & "\Excel_Boilerplate1", True)
                clsCommon.DeleteFolder(RootPath & "\Excel_Boilerplate")
            End If
            If System.IO.Directory.Exists(RootPath & "\Word_Boilerplate") Then
                My.Computer.FileSystem.CopyDirectory(RootPath & "\Word_Boilerplate", RootPath & "\Word_Boilerplate1", True)
                clsCommon.DeleteFolder(RootPath & "\Word_Boilerplate")
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try

    End Sub

    Private Sub CheckDirectoryExists()

        If Not System.IO.Directory.Exists(RootPath & "\MSMT_FILES") Then
            ' Get a reference to the directory.
            Dim info As DirectoryInfo = New DirectoryInfo(RootPath & "\MSMT_FILES")
        End If

    End Sub

    ''' <summary>
    ''' Runs its steps in a fixed order: leftover shortcut and executable copies, then the three XML
    ''' reads with regeneration on failure, then the Proxy.xml check, three folder moves, and
    ''' Register32Files last. Each step has its own Try, so a failure is logged and the method goes
    ''' on.
    ''' </summary>
    Public Sub LoadAssemblyInfo()

        CheckDirectoryExists()
        ' Temp's presence only gates this step; the shortcut itself is copied from RootPath, not
        ' from Temp. Both calls are in one Try, so if the copy throws, Temp is not deleted either.
        If System.IO.Directory.Exists(RootPath & "\Temp") Then
            Try
                My.Computer.FileSystem.CopyFile(RootPath & "\TaxDoc.lnk", RootPath & "\Desktop\TaxDoc.lnk", True)
                clsCommon.DeleteFolder(RootPath & "\Temp")
            Catch ex As Exception
                clsCatchException.WriteErrLog()
            End Try
        End If
        ' Only TaxDoc.exe is copied out before the whole LiveUpdate folder is deleted. Anything
        ' else in that folder is not kept.
        If System.IO.File.Exists(RootPath & "\LiveUpdate\TaxDoc.exe") Then
            Try
                My.Computer.FileSystem.CopyFile(RootPath & "\LiveUpdate\TaxDoc.exe", RootPath & "\TaxDoc.exe", True)
                clsCommon.DeleteFolder(RootPath & "\LiveUpdate")
            Catch ex As Exception
                clsCatchException.WriteErrLog()
            End Try
        End If
        Try
            Dim objDoc As XmlDocument = New XmlDocument()
            ' The XmlDocument made on the line above is replaced by the instance GetXmlDoc
            ' returns, and only that instance is loaded.
            objDoc = clsCommon.GetXmlDoc()
            clsCommon.LoadXmlDocument(objDoc, RootPath & "\LiveUpdate.xml")

            ' Each setting is computed from the element text and the property's current value
            ' through GetCurrentAppConfigValue, then converted to the property's type. The
            ' assignments run in order, so if a later one throws, the earlier ones keep their new
            ' values.
            AppSettings.LiveUpdateVersion = clsCommon.ConvertToDouble(clsCommon.GetCurrentAppConfigValue(AppSettings.LiveUpdateVersion, clsCommon.GetNodeValue(objDoc.GetElementsByTagName("LiveVersion"))))
            AppSettings.LiveUpdateSize = clsCommon.ConvertToInt64(clsCommon.GetCurrentAppConfigValue(AppSettings.LiveUpdateSize, clsCommon.GetNodeValue(objDoc.GetElementsByTagName("LiveFileSize"))))
            AppSettings.LiveUpdateBuild = clsCommon.ConvertToSingle(clsCommon.GetCurrentAppConfigValue(AppSettings.LiveUpdateBuild, clsCommon.GetNodeValue(objDoc.GetElementsByTagName("DllVersion"))))
            _iniClsCommonProperties.LiveexeName = clsCommon.ConvertTostring(clsCommon.GetCurrentAppConfigValue(_iniClsCommonProperties.LiveexeName, clsCommon.GetNodeValue(objDoc.GetElementsByTagName("LiveexeName"))))
            _iniClsCommonProperties.LiveDate = clsCommon.ConvertTostring(clsCommon.GetCurrentAppConfigValue(_iniClsCommonProperties.LiveDate, clsCommon.GetNodeValue(objDoc.GetElementsByTagName("LiveDate"))))
        Catch ex As Exception
            clsCatchException.WriteErrLog()
            ' Any failure in the read, whether a missing file, malformed XML or a failed
            ' conversion, lands here. LiveUpdate.xml is then rewritten from whatever AppSettings
            ' holds at this moment, so the next start reads a file with the expected elements.
            CreateLiveUpdateXml()
        End Try

        Try
            Dim objDoc As XmlDocument = New XmlDocument()
            ' This read loads into a fresh XmlDocument directly, without GetXmlDoc.
            clsCommon.LoadXmlDocument(objDoc, RootPath & "\Assembly\HelpUpdate.xml")

            AppSettings.UpdateSize = clsCommon.ConvertToSingle(clsCommon.GetCurrentAppConfigValue(AppSettings.UpdateSize, clsCommon.GetNodeValue(objDoc.GetElementsByTagName("HelpVersion"))))
        Catch ex As Exception
            clsCatchException.WriteErrLog()
            ' Rewrites Assembly\HelpUpdate.xml with the fixed HelpVersion text from
            ' createUpdteXml.
            createUpdteXml()
        End Try
        Try
            Dim objDoc As XmlDocument = New XmlDocument()
            clsCommon.LoadXmlDocument(objDoc, RootPath & "\PatchUpdate.xml")
            ' Patchversion is the root element name in the file createPatchUpdteXml writes, so in
            ' a regenerated file the tag matched here is the document element itself.
            AppSettings.PatchSize = clsCommon.ConvertToSingle(clsCommon.GetCurrentAppConfigValue(AppSettings.PatchSize, clsCommon.GetNodeValue(objDoc.GetElementsByTagName("Patchversion"))))
        Catch ex As Exception
            clsCatchException.WriteErrLog()
            createPatchUpdteXml()
        End Try

        Try
            ' An existing Proxy.xml is never overwritten here. Only a missing file, or an
            ' exception during the check, leads to creation.
            If Not System.IO.File.Exists(RootPath & "\Proxy.xml") Then
                createProxyXml()
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
            createProxyXml()
        End Try
        Try
            ' The outer Try covers the existence check and the inner one covers the copy and
            ' delete. A failure at either level is logged, and the next move still runs.
            If System.IO.Directory.Exists(RootPath & "\SXBRL_Taxonomy") Then
                Try
                    My.Computer.FileSystem.CopyDirectory(RootPath & "\SXBRL_Taxonomy", RootPath & "\TaxonomySchema", True)
                    clsCommon.DeleteFolder(RootPath & "\SXBRL_Taxonomy")
                Catch ex As Exception
                    clsCatchException.WriteErrLog()
                End Try
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try
        Try
            If System.IO.Directory.Exists(RootPath & "\New_Taxonomy") Then
                Try
                    My.Computer.FileSystem.CopyDirectory(RootPath & "\New_Taxonomy", RootPath & "\TaxonomySchemaXbrl", True)
                    clsCommon.DeleteFolder(RootPath & "\New_Taxonomy")
                Catch ex As Exception
                    clsCatchException.WriteErrLog()
                End Try
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try
        Try
            If System.IO.Directory.Exists(RootPath & "\New_Instances") Then
                Try
                    ' The target is a folder that MoveFiles relocates to UserData.
                    My.Computer.FileSystem.CopyDirectory(RootPath & "\New_Instances", RootPath & "\User_Instances", True)
                    clsCommon.DeleteFolder(RootPath & "\New_Instances")
                Catch ex As Exception
                    clsCatchException.WriteErrLog()
                End Try
            End If
        Catch ex As Exception
            clsCatchException.WriteErrLog()
        End Try
        ' Reached even when XML reads or folder moves above failed, because each of those steps
        ' catches and logs its own exceptions.
        Register32Files()
    End Sub


    Public Sub CreateLiveUpdateXml()
        ' The builder is taken from the pool before the Try, so a failure here is not caught by
        ' this method. Only the building and writing below are guarded.
        Dim strLines = strBuilderPool.Pop
        Try
            ' Writes a root LiveUpdate element with no XML declaration, unlike the patch and proxy
            ' files. It holds a fixed exe name, fixed help and patch labels, and the in-memory
            ' LiveUpdateVersion and LiveUpdateBuild values.
            Dim Mainnode = strBuilderPool.Push(strLines, "<LiveUpdate>")
            Dim LiveexeName = strBuilderPool.Push(strLines, "<LiveexeName>TaxDoc.exe</LiveexeName>")
            Dim LiveVersion = strBuilderPool.Push(strLines, "<LiveVersion>" & AppSettings.LiveUpdateVersion & "</LiveVersion>")
            Dim DllVersion = strBuilderPool.Push(strLines, "<DllVersion>" & AppSettings.LiveUpdateBuild & "</DllVersion>")
            Dim PALiveVersion = strBuilderPool.Push(strLines, "<PALiveVersion>TaxDoc patch 1.pat</PALiveVersion>")
            Dim HelpVersion = strBuilderPool.Push(strLines, "<HelpVersion>Help File TaxDoc 1</HelpVersion>")
            Dim BtnHelp = strBuilderPool.Push(strLines, "<BtnHelp>Help</BtnHelp>")
            Dim BtnPatch = strBuilderPool.Push(strLines, "<BtnPatch>Patch 1</BtnPatch>")
            Dim MainEndnode = strBuilderPool.Push(strLines, "</LiveUpdate>")
            ' The StreamWriter constructor with only a path replaces any existing file. Exceptions
            ' from here on are swallowed without logging, so a failed write leaves no entry in the
            ' error log.
            Dim objWriter As New System.IO.StreamWriter(RootPath & "\LiveUpdate.xml")

            AppendToFile(objWriter, strBuilderPool.ToString(strLines))
            CloseFile(objWriter)
            objWriter.Dispose()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Created UpdateXml inside the Assembly Folder for HelpFile
    ''' </summary>
    Public Sub createUpdteXml()

        Try
            Dim strLines = strBuilderPool.Pop
            Dim Mainnode = strBuilderPool.Push(strLines, "<LiveUpdate>")
            Dim HelpVersion = strBuilderPool.Push(strLines, "<HelpVersion>Help File TaxDoc 1</HelpVersion>")
            Dim BtnHelp = strBuilderPool.Push(strLines, "<BtnHelp>Help</BtnHelp>")
            Dim BtnPatch = strBuilderPool.Push(strLines, "<BtnPatch>Patch 1</BtnPatch>")
            Dim MainEndnode = strBuilderPool.Push(strLines, "</LiveUpdate>")
            ' Writes into the Assembly subfolder, replacing any existing HelpUpdate.xml. Errors
            ' are swallowed without logging, as in CreateLiveUpdateXml.
            Dim objWriter As New System.IO.StreamWriter(RootPath & "\Assembly\HelpUpdate.xml")

            AppendToFile(objWriter, strBuilderPool.ToString(strLines))
            CloseFile(objWriter)
            objWriter.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub createPatchUpdteXml()

        Try
            Dim strLines = strBuilderPool.Pop
            ' Unlike the LiveUpdate and HelpUpdate files, this file starts with an XML declaration
            ' whose quotes are built with Chr(34).
            Dim Doc = strBuilderPool.Push(strLines, "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & " ?>")
            Dim Mainnode = strBuilderPool.Push(strLines, "<Patchversion>")
            ' The root Patchversion holds a single empty Patch64ValueList child, so a regenerated
            ' patch file carries no patch entries.
            Dim node = strBuilderPool.Push(strLines, "<Patch64ValueList></Patch64ValueList>")
            Dim MainEndnode = strBuilderPool.Push(strLines, "</Patchversion>")

            Dim objWriter As New System.IO.StreamWriter(RootPath & "\PatchUpdate.xml")

            AppendToFile(objWriter, strBuilderPool.ToString(strLines))
            CloseFile(objWriter)
            objWriter.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub createProxyXml()

        Try
            Dim strLines = strBuilderPool.Pop
            Dim Doc = strBuilderPool.Push(strLines, "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & " ?>")
            ' The root element here is named LiveVersion, the same tag LoadAssemblyInfo reads from
            ' LiveUpdate.xml. The two files are loaded into separate documents, so the names don't
            ' collide.
            Dim Mainnode = strBuilderPool.Push(strLines, "<LiveVersion>")
            ' IsProxy is always written as Yes when the file is created. A file that already
            ' exists keeps its own value, because LoadAssemblyInfo only calls this when the file
            ' is missing or the check throws.
            Dim node = strBuilderPool.Push(strLines, "<IsProxy>Yes</IsProxy>")
            Dim MainEndnode = strBuilderPool.Push(strLines, "</LiveVersion>")
            Dim objWriter As New System.IO.StreamWriter(RootPath & "\Proxy.xml")


            AppendToFile(objWriter, strBuilderPool.ToString(strLines))
            CloseFile(objWriter)
            objWriter.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rewrites Assembly\HelpUpdate.xml with two HelpVersion elements and no BtnHelp element. The
    ''' HelpVersion lookup in LoadAssemblyInfo therefore matches both, and which one is used depends
    ''' on GetNodeValue.
    ''' </summary>
    Public Sub createNewUpdteXml(ByVal dBnEWvERSION As Double)

        Try
            Dim strLines = strBuilderPool.Pop
            Dim Mainnode = strBuilderPool.Push(strLines, "<LiveUpdate>")
            Dim HelpVersion = strBuilderPool.Push(strLines, "<HelpVersion>Help File TaxDoc 1</HelpVersion>")
            ' The element text is "TaxDoc_V", then the ConvertTostring output for the argument,
            ' then ".LiveUpdate". For example, if 3 renders as "3", the element reads
            ' TaxDoc_V3.LiveUpdate.
            Dim NewHelpVersion = strBuilderPool.Push(strLines, "<HelpVersion>TaxDoc_V" & ConvertTostring(dBnEWvERSION) & ".LiveUpdate</HelpVersion>")
            Dim PatchBtn = strBuilderPool.Push(strLines, "<BtnPatch>Patch 1</BtnPatch>")
            Dim MainEndnode = strBuilderPool.Push(strLines, "</LiveUpdate>")

            ' Same target path as createUpdteXml, so whichever of the two runs last decides the
            ' file's contents.
            Dim objWriter As New System.IO.StreamWriter(RootPath & "\Assembly\HelpUpdate.xml")

            AppendToFile(objWriter, strBuilderPool.ToString(strLines))
            CloseFile(objWriter)
            objWriter.Dispose()
        Catch ex As Exception
        End Try
    End Sub

End Class
