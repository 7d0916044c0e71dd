<Collection("site")>
Public Class LinkTests
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' A visitor asks for a friend link: the row waits for review; the same address again is refused.
    <Fact>
    Public Sub FriendLinkRequestIsStoredOnceForReview()
        Dim v = site.Visitor()
        Dim form As New Dictionary(Of String, String) From {{"youqing_url_name", "友站"}, {"youqing_url_com", "http://link-test.example/"}, {"youqing_url_ok", "提交申请"}}
        v.Get("web_aspx/web_user_youqing_add.aspx")
        Assert.Contains("提交成功，待管理员审核", v.Post("web_aspx/web_user_youqing_add.aspx", form))
        Dim rows = site.Rows("select yq_name, yq_verify from wn_yq where yq_dz='http://link-test.example/'")
        Assert.Equal(1, rows.Count)
        Assert.Equal("未审", CStr(rows(0)("yq_verify")))
        Assert.Contains("域名已存在请不要重复提交", v.Post("web_aspx/web_user_youqing_add.aspx", form))
    End Sub
End Class
