<Collection("site")>
Public Class AdminTests
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' The admin area sits behind the licence check: each admin page compiles and answers with its refusal.
    <Fact>
    Public Sub AdminPagesAnswerWithTheLicenceRefusal()
        For Each page In IO.Directory.GetFiles(IO.Path.Combine(site.Dir, "parrot"), "*.aspx")
            Dim name = IO.Path.GetFileName(page)
            If name = "index.aspx" OrElse name = "uploadcms.aspx" Then Continue For
            Assert.True(site.Visitor().Get("parrot/" & name).Contains("程序被非法修改"), name)
        Next
    End Sub
End Class
