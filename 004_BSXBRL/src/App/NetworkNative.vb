Imports BSXBRL
Imports System.Runtime.InteropServices

Namespace Global.App
Partial Friend Module NetworkNative

#Region " Enumerated Values "
    Private Const ReservedValue As Integer = 2
#End Region

#Region "Network System API Delcarations"

    ''' <summary>
    ''' The system allocates the buffer returned in bufptr, and it must be released with
    ''' NetApiBufferFree after the entries are read.
    ''' </summary>
    Public Declare Unicode Function NetServerEnum Lib "Netapi32.dll" Alias "NetServerEnum" (ByVal servername As Int32, ByVal level As Int32, ByRef bufptr As IntPtr, ByVal prefmaxlen As Int32, ByRef entriesread As Int32, ByRef totalentries As Int32, ByVal servertype As Int32, ByVal domain As String, ByRef resume_handle As Int32) As Int32

    Public Declare Function NetApiBufferFree Lib "Netapi32.dll" Alias "NetApiBufferFree" (ByVal bufptr As IntPtr) As Int32

#End Region

#Region "Network System API Structures"
    ''' <summary>
    ''' Entries are read field by field in declared order, so this order must not change.
    ''' </summary>
    Public Structure ServerInfo
        Dim PlatformId As Int32
        <MarshalAs(UnmanagedType.LPWStr)> Dim Name As String
        Dim VersionMajor As Int32
        Dim VersionMinor As Int32
        Dim ServerType As Int32
        <MarshalAs(UnmanagedType.LPWStr)> Dim Comment As String
    End Structure
#End Region

End Module
End Namespace
