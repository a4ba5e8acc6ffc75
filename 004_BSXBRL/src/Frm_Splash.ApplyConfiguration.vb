Imports System.Data.OleDb
Imports System.IO
Imports Scripting
Imports App

Partial Public Class Frm_Splash
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the configuration files staged for Index under InstallDir\Temp into the
    ''' InstallDir\OLDIndex folder, overwriting any copies already there. It returns True only if
    ''' every copy succeeds; the first failing copy jumps to the Catch, returns False and skips the
    ''' copies after it, so the target folder may end up with only some of the files replaced.
    ''' </summary>
    Private Function ApplyConfiguration(ByVal Index As Integer, ByVal OLDIndex As Integer) As Boolean
        Try
            ' GetFiles lists only the files directly inside Temp, not those in its subfolders, and
            ' throws if Temp is missing, which makes the function return False before any copy.
            Dim flderCol As String() = Directory.GetFiles(gUserAppDataPath & "\InstallDir\Temp")
            For Each File As String In flderCol
                ' Select Case on True runs the first Case whose condition is True, so a path
                ' matching several names is copied only once. The folder test upper-cases the path
                ' first, so it ignores case. The file-name test runs on the path as it stands, so
                ' it is case-sensitive.
                Select Case (1 = 1)
                    ' The leading backslash in "\DISCLOSURE_LIST.XML" keeps this Case from
                    ' matching "\Conso_DISCLOSURE_LIST.XML". The same holds for each plain name
                    ' and its Conso_ partner below.
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\DISCLOSURE_LIST.XML")
                        ' InStrRev finds the last backslash and Mid takes everything after it. For
                        ' example, a path ending in "\Temp\Locale.xml" gives "Locale.xml", which
                        ' is then placed under InstallDir\OLDIndex.
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        ' The third argument True lets the copy overwrite an existing file of the
                        ' same name instead of raising an error.
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\EmpConfig.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Conso_DISCLOSURE_LIST.XML")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\DetailStatement.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Conso_DetailStatement.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\FiscalYear.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Conso_FiscalYear.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\CalculationLinkbase.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Conso_CalculationLinkbase.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\CostCenter.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Conso_CostCenter.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Locale.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Conso_Locale.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\NameSpace.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                    Case UCase(File).Contains("\INSTALLDIR\TEMP\" & CStr(Index)) And File.Contains("\Conso_NameSpace.xml")
                        Dim filedata As String = gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\" & Mid(File, InStrRev(File, "\") + 1)
                        _fileSystem.CopyFile(File, filedata, True)
                End Select
            Next
            ' This second pass builds each source path as Temp\Index\name and copies only the
            ' files that File_Exists finds. The files the loop above already copied are copied
            ' again here, and with overwrite on, the result is the same.
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\DISCLOSURE_LIST.XML") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\DISCLOSURE_LIST.XML", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\DISCLOSURE_LIST.XML", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\EmpConfig.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\EmpConfig.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\EmpConfig.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_DISCLOSURE_LIST.XML") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_DISCLOSURE_LIST.XML", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Conso_DISCLOSURE_LIST.XML", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\DetailStatement.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\DetailStatement.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\DetailStatement.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_DetailStatement.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_DetailStatement.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Conso_DetailStatement.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\FiscalYear.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\FiscalYear.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\FiscalYear.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_FiscalYear.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_FiscalYear.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Conso_FiscalYear.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\CalculationLinkbase.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\CalculationLinkbase.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\CalculationLinkbase.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_CalculationLinkbase.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_CalculationLinkbase.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Conso_CalculationLinkbase.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\CostCenter.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\CostCenter.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\CostCenter.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_CostCenter.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_CostCenter.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Conso_CostCenter.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Locale.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Locale.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Locale.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_Locale.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_Locale.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Conso_Locale.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\NameSpace.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\NameSpace.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\NameSpace.xml", True)
            End If
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_NameSpace.xml") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\Conso_NameSpace.xml", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\Conso_NameSpace.xml", True)
            End If
            ' UserDefine.XML appears only in this pass and in none of the loop's Cases.
            If File_Exists(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\UserDefine.XML") Then
                _fileSystem.CopyFile(gUserAppDataPath & "\InstallDir\Temp" & "\" & CStr(Index) & "\UserDefine.XML", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\UserDefine.XML", True)
            End If
            ' True is returned only when both passes finish without an exception, even if no file
            ' matched.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the files "13. Exchange Rate" and "14. Policy" from gUserAppDataPath into
    ''' InstallDir\OLDIndex, creating that folder as needed. It returns False on the first
    ''' exception, so a failure on the first file means the second is never tried.
    ''' </summary>
    Private Function EnsureDirectories(ByVal Index As Integer, ByVal OLDIndex As Integer) As Boolean
        Try
            If File_Exists(gUserAppDataPath & "\13. Exchange Rate") Then
                ' CreateDirectory also creates any missing parent folders. It does nothing if the
                ' folder already exists, so no existence check is needed before it.
                Dim dfolder As DirectoryInfo = Directory.CreateDirectory(gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex))
                ' The copy uses overwrite True, so a file already in the target folder is
                ' replaced.
                IO.File.Copy(gUserAppDataPath & "\13. Exchange Rate", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\13. Exchange Rate", True)
            End If

            If File_Exists(gUserAppDataPath & "\14. Policy") Then
                ' This branch checks the folder first because the branch above may have been
                ' skipped. The copy below needs the folder to exist.
                If Not Directory_Exists(gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex)) Then
                    Dim dfolder As DirectoryInfo = Directory.CreateDirectory(gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex))
                End If
                IO.File.Copy(gUserAppDataPath & "\14. Policy", gUserAppDataPath & "\InstallDir" & "\" & CStr(OLDIndex) & "\14. Policy", True)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest PWT_SYSID in PRIMEWORK_TABLE_NT plus 30. For example, a maximum of 12
    ''' gives 42. An empty table, a non-positive result or any failure while connecting or querying
    ''' gives 0.
    ''' </summary>
    Private Function GetRemoteValue() As Integer
        Dim lastID As Integer = 0
        Dim objUpload As New RemoteClass.RemoteServer()
        Try
            ' The connection points at DataFile.mdb under gUserAppDataPath and uses the Jet OLE DB
            ' 4.0 provider.
            objUpload.InitialiseConn(Connection, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gUserAppDataPath & "\DataFile.mdb", gUserAppDataPath)
            _dbCommand = New OleDbCommand
            _dbCommand.CommandText = "Select Max(PWT_SYSID) from PRIMEWORK_TABLE_NT"
            ' Val reads the leading number from the cleaned scalar text and gives 0 when there is
            ' none, such as for a NULL maximum on an empty table, so CInt never sees non-numeric
            ' text.
            Dim ind As Integer = CInt(Val(Clean(objUpload.executeScalarNew(Connection, _dbCommand.CommandText, ConnectionStatus))))
            ' The guard leaves lastID at 0 unless the table holds a positive id.
            If ind > 0 Then
                lastID = CInt(Val(ind) + 30)
            End If
        Catch ex As Exception
        End Try
        Return lastID
    End Function
    Private Sub OnWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_Start.RunWorkerCompleted
    End Sub
    ''' <summary>
    ''' DoWork runs on a background thread, so EvaluateExitFlag, which touches form state, is
    ''' marshalled to the UI thread. BeginInvoke only queues it and returns, so the worker completes
    ''' without waiting for the check. Its outcome reaches ShowExitMessage only through
    ''' _licenseValid.
    ''' </summary>
    Private Sub OnDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        If Me.InvokeRequired Then
            Dim d As New DoProcess1(AddressOf EvaluateExitFlag)
            Me.BeginInvoke(d)
        Else
            ' Invoke runs the delegate synchronously. This branch is reached only when the handler
            ' is already on the UI thread.
            Me.Invoke(New DoProcess1(AddressOf EvaluateExitFlag))
        End If
    End Sub
    ''' <summary>
    ''' Sets _licenseValid only when Compare_Version returns False. When it returns True,
    ''' _licenseValid keeps whatever value it already had.
    ''' </summary>
    Private Sub EvaluateExitFlag()
        If Not Compare_Version() Then
            ShowError("\INSTALLDIR\TEMP")
            Dim objUpload As New RemoteClass.RemoteServer()
            ' Any one of three conditions sets _licenseValid to True: the flag file reported by
            ' the remote server, a FinalOutput entry under gUserAppDataPath, or a "CA Solutions"
            ' entry in the user's roaming application data folder.
            If objUpload.CheckFlgFileExists() = True Then
                _licenseValid = True
            Else
                If File_Exists(gUserAppDataPath & "\FinalOutput") = True Or File_Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\CA Solutions") = True Then
                    _licenseValid = True
                Else
                    _licenseValid = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread when BackgroundWorker1 finishes. A True _licenseValid shows the
    ''' message and then ends the application. A False value lets the splash continue.
    ''' </summary>
    Private Sub ShowExitMessage(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If _licenseValid = True Then
            Me.tmr_Exit.Enabled = True
            ' MessageBox.Show is modal, so the End that follows runs only after the user closes
            ' the box. End stops the process at once, without the usual form closing events.
            Dim dlgdr As DialogResult = MessageBox.Show("Unable to locate GRID.xls file. Contact NSDL.", "VelvoRix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If
    End Sub
    ''' <summary>
    ''' Timer1 is disabled before the worker starts, so the tick acts only once. A second tick while
    ''' the worker is still busy would make RunWorkerAsync throw.
    ''' </summary>
    Private Sub OnTimerTick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        Me.BackgroundWorker1.RunWorkerAsync()
    End Sub

    Public Delegate Sub DoProcess()
    ''' <summary>
    ''' This parameterless delegate matches EvaluateExitFlag, so that method can be passed to Invoke
    ''' and BeginInvoke in OnDoWork.
    ''' </summary>
    Public Delegate Sub DoProcess1()
End Class
