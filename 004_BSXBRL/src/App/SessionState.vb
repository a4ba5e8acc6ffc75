Imports BSXBRL
Namespace Global.App
Module SessionState
    ''' <summary>
    ''' These have no declared type, so they hold Object, accept any value, and start as Nothing.
    ''' </summary>
    Public UserData = Nothing
    Public ExtraData = Nothing
    ' ตัวแปรสำหรับควบคุม Tooltip
    Private toolTip As New System.Windows.Forms.ToolTip
    ' ตัวแปร การส่งค่าระหว่าง eXForm และระบบ
    Public ResultList As ArrayList
    ' ------------------ Loop URL กรณีที่เป็น SSL และ User ต้อง Authen & Pass -------------------
    Private cookieContainer As System.Net.CookieContainer
    Private webRequest As System.Net.HttpWebRequest
    Private webResponse As System.Net.HttpWebResponse
    Private responseCookies As System.Net.CookieContainer
    ''' <summary>
    ''' Starts as Nothing, like ResultList, so a list must be assigned before adding items.
    ''' </summary>
    Public CachedResults As ArrayList
    Private loginId As String ' login id
    Private loginPassword As String ' login pass
    Public Class TableHolder
        ''' <summary>
        ''' Data is Nothing until a table is assigned.
        ''' </summary>
        Public Property Data() As System.Data.DataTable
    End Class
End Module
End Namespace
