Imports Xunit

Public Class XBRLTests
    <Fact>
    Public Sub UnassignedLimitsReadAsMinusOne()
        Assert.Equal(CShort(-1), RemoteClass.XBRL.MaxUsersAllowed)
    End Sub
End Class
