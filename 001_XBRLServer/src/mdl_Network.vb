' Fills a ListView with the local machine name, then the servers found in each domain or workgroup
' that the WinNT directory provider lists. For each of those, NetServerEnum returns a buffer of
' level-101 records, which are copied one by one into Computer_info_101 before the buffer is
' freed.
Imports System.Runtime.InteropServices
Imports System.DirectoryServices
Module mdl_Network
    ''' <summary>
    ''' Field order and the LPWStr marshalling must match the level-101 record, because
    ''' PtrToStructure reads each record and Marshal.SizeOf of this structure is the step between
    ''' records.
    ''' </summary>
    Public Structure Computer_info_101
        Public Platform_ID As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public Name As String
        Public Version_Major As Integer
        Public Version_Minor As Integer
        Public Type As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public Comment As String
    End Structure

    ''' <summary>
    ''' Filter passed to NetServerEnum so that only machines flagged as servers are returned.
    ''' </summary>
    Private Const SV_TYPE_SERVER As Integer = &H2

    <DllImport("Netapi32.dll", CharSet:=CharSet.Unicode, ExactSpelling:=True, SetLastError:=True, EntryPoint:="NetServerEnum")> _
    Public Function NetServerEnum(ByVal Servername As Integer, _
    ByVal level As Integer, _
    ByRef buffer As IntPtr, _
    ByVal PrefMaxLen As Integer, _
    ByRef EntriesRead As Integer, _
    ByRef TotalEntries As Integer, _
    ByVal ServerType As Integer, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef DomainName As String, _
    ByRef ResumeHandle As Integer) As Integer
    End Function

    <DllImport("Netapi32.dll", ExactSpelling:=True, SetLastError:=True, CharSet:=CharSet.Ansi)> _
    Public Function NetApiBufferFree(ByVal lpBuffer As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The local machine is added first, so it stays in the list even if every domain enumeration
    ''' fails.
    ''' </summary>
    Public Sub FillAllNetworkComputers(ByRef CMB As ListView)
        CMB.Items.Clear()
        CMB.Items.Add(Environment.MachineName)
        Dim entry As DirectoryEntry
        Dim root As New DirectoryEntry()
        Try
            ' The children of the WinNT: root are the domains and workgroups visible on the
            ' network, and each child's Name is passed as the domain to enumerate.
            root.Path = "WinNT:"
            For Each entry In root.Children
                Try
                    Dim nPrefMaxLen As Integer
                    Dim nEntriesRead As Integer
                    Dim nTotalEntries As Integer
                    Dim nBufferPtr As IntPtr
                    Dim nStructSize As Integer
                    Dim nResumeHandle As Integer
                    Dim nRes As Integer
                    Dim i As Integer
                    ' A preferred length of -1 asks for all entries in one buffer, which is why no
                    ' resume loop follows.
                    nPrefMaxLen = -1
                    'serverinfo
                    nStructSize = 101


                    nRes = NetServerEnum(0, _
                    nStructSize, _
                    nBufferPtr, _
                    nPrefMaxLen, _
                    nEntriesRead, _
                    nTotalEntries, _
                    SV_TYPE_SERVER, _
                    entry.Name, _
                    nResumeHandle)
                    ' Any nonzero result skips this domain without reading or freeing a buffer.
                    If nRes = 0 Then
                        ' The start is kept because nBufferPtr is advanced past each record and
                        ' NetApiBufferFree needs the original address.
                        Dim nBufferStart As IntPtr = nBufferPtr
                        Dim serverinfo As Computer_info_101
                        For i = 0 To nEntriesRead - 1
                            serverinfo = Marshal.PtrToStructure(nBufferPtr, GetType(Computer_info_101))
                            ' Record i sits at start + i * SizeOf, so with a 24-byte structure the
                            ' third record begins 48 bytes in.
                            nBufferPtr = nBufferPtr + Marshal.SizeOf(GetType(Computer_info_101))
                            CMB.Items.Add(serverinfo.Name.ToUpper)
                        Next
                        NetApiBufferFree(nBufferStart)
                    End If
                Catch
                Finally
                    ' Each child entry is disposed even when its enumeration throws, and that
                    ' exception is dropped so the remaining domains are still tried.
                    entry.Dispose()
                End Try
            Next
        Catch ex As Exception
            ' Raised when the root itself cannot be enumerated, and any names added before the
            ' error stay in the list.
            MsgBox("Error While Reading Active Directories" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Database SetUp -> NetworkComputer")
        Finally
            root.Dispose()
            root = Nothing
        End Try
    End Sub


End Module
