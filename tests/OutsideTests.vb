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
        Assert.Contains("出错", site.Visitor().Get("SDKQQ/SDK_login.aspx?code=madeup&state=test"))
        Assert.Equal(before, site.Rows("select count(*) as n from wn_user")(0)("n"))
    End Sub

    ' The update check (027, no licence check in its code) reads the update file that the setting points at on this site.
    <Fact>
    Public Sub UpdateCheckReadsTheServedUpdateFile()
        Dim v = site.Visitor()
        v.Get("parrot/uploadcms.aspx")
        Assert.Contains("当前系统已经是最新版本，无需升级", v.Post("parrot/uploadcms.aspx", New Dictionary(Of String, String) From {{"Button3", "1、获取更新文档"}}))
    End Sub
End Class
