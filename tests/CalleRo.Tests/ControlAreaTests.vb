''' <summary>
''' Checks the control area's redirects, the login page's register link, and that plain pages render
''' through their master pages, each test with a new Site.
''' </summary>
Public Class ControlAreaTests

    <Fact>
    Public Sub NewVisitorIsSentThroughAdminToLogin()
        Dim site As New Site()
        site.Get("/control/default.aspx")
        Assert.Equal("/control/admin.aspx", site.Location)
        ' Redirects are followed by hand, one hop at a time.
        site.Get(site.Location)
        Assert.Equal("/control/login.aspx", site.Location)
    End Sub

    <Fact>
    Public Sub RegisterLinkCarriesTheEncodedReturnUrl()
        Dim site As New Site()
        site.Get("/control/login.aspx?ReturnUrl=" & Uri.EscapeDataString("/control/admin.aspx?a=1&b=2"))
        ' The page encodes ReturnUrl itself with lowercase hex, unlike the uppercase from
        ' Uri.EscapeDataString above, so the expected href is written out in full.
        Assert.Contains("href=""Register.aspx?ReturnUrl=%2fcontrol%2fadmin.aspx%3fa%3d1%26b%3d2""", site.Body)
        Assert.Contains("ctl00$adminContentPlaceholder$myLogin$UserName", site.Body)
        Assert.Contains("ctl00$adminContentPlaceholder$LoginUser$UserName", site.Body)
    End Sub

    <Fact>
    Public Sub PlainPagesRenderThroughTheirMasters()
        Dim site As New Site()
        For Each page As String In {"About.aspx", "agencies.aspx", "aatest2.aspx", "createAccountOLD.aspx", "ChangePasswordSuccess.aspx"}
            site.Get("/" & page)
            Assert.Null(site.Location)
            ' There must be no redirect, and the master's logo must come before an h2; (.|\n) lets
            ' the match span lines.
            Assert.Matches("<img id=""ctl00_logo""(.|\n)*<h2>", site.Body)
        Next
    End Sub
End Class
