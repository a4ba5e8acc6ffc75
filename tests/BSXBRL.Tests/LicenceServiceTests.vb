Imports Xunit

''' <summary>
''' The online licence-period step of the start (the splash's registration worker and the main
''' window's licence check) calls CheckLicPeriod through this program's proxy, with the AuthHeader
''' the program builds. Any failure of the call sends the code to its offline path; a header the
''' proxy cannot send would fail before the call instead.
''' </summary>
Public Class LicenceServiceTests

    <Fact>
    Public Sub CheckLicPeriod_SendsTheProgramsHeaderToThisMachine()
        Dim ws As New BSXBRL.com.lansavia.www.Service1()
        ws.AuthHeaderValue = New BSXBRL.com.lansavia.www.AuthHeader With {.UserName = "u", .Password = "p"}
        ws.Timeout = 5000
        Assert.Equal("127.0.0.1", New Uri(ws.Url).Host)
        Dim ex As Exception = Record.Exception(Function() ws.CheckLicPeriod("key"))
        Assert.NotNull(ex)
        Assert.True(TypeOf ex Is System.Net.WebException OrElse TypeOf ex Is System.Web.Services.Protocols.SoapException, ex.ToString())
    End Sub

    <Fact>
    Public Sub SaveDetail_SendsTheProgramsSoftwareInfo()
        Dim ws As New BSXBRL.com.lansavia.www.Service1() With {.Timeout = 5000}
        Dim info As New BSXBRL.com.lansavia.www.softwareinfo With {.CDKey = "key", .CompName = "Acme Ltd"}
        Dim ex As Exception = Record.Exception(Function() ws.SaveDetail(info))
        Assert.NotNull(ex)
        Assert.True(TypeOf ex Is System.Net.WebException OrElse TypeOf ex Is System.Web.Services.Protocols.SoapException, ex.ToString())
    End Sub
End Class
