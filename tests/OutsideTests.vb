<Collection("site")>
Public Class OutsideTests
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' QQ's servers can't be reached: a callback with a made-up code takes the code's failure path and creates no member.
    <Fact>
    Public Sub QQCallbackWithAMadeUpCodeCreatesNoMember()
        Dim before = site.Rows("select count(*) as n from wn_user")(0)("n")
        Assert.Contains("Exception", site.Visitor().Get("SDKQQ/SDK_login.aspx?code=madeup&state=test"))
        Assert.Equal(before, site.Rows("select count(*) as n from wn_user")(0)("n"))
    End Sub
End Class
