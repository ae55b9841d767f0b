''' <summary>
''' Drives login, logoff and password change through the Site visitor, which keeps cookies but never
''' follows redirects on its own. Each test therefore reads the redirect target from LogIn, Location
''' or Follow, and a redirect to the login page is how a missing session shows up.
''' </summary>
Public Class LoginTests

    <Fact>
    Public Sub AdminLogsInAndLandsOnTheProfileWithTheWelcomeLine()
        Dim site As New Site()
        ' LogIn returns the redirect target of the posted login form, and a successful admin login
        ' lands on the profile page.
        Assert.Equal("/control/profile.aspx", site.LogIn(Site.Admin, "admin"))
        Assert.Equal("/control/profile.aspx", site.Follow("/control/default.aspx"))
        Assert.Contains("Welcome Alex  <a href='/control/profile.aspx?logoff=true'>(logoff)</a>", site.Body)
        Dim email As String = Db.NewContact("pw")
        ' Markup in the first name checks that the member's welcome line and the admin's member
        ' list both show it HTML-encoded.
        Db.Scalar("UPDATE contact SET contactFirstName = '<i>Ivy</i>' WHERE contactEmail = @p0", email)
        Dim member As New Site()
        member.LogIn(email, "pw")
        member.Get("/control/profile.aspx")
        Assert.Contains("Welcome &lt;i&gt;Ivy&lt;/i&gt;  <a href=", member.Body)
        Assert.DoesNotContain("<i>Ivy</i>", member.Body)
        site.Get("/control/members.aspx")
        Assert.Contains("&lt;i&gt;Ivy&lt;/i&gt; Member (" & email, site.Body)
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheFailureTextAndSetsNoSession()
        Dim site As New Site()
        ' A failed login answers without a redirect, so LogIn returns Nothing and the body holds
        ' the failure text.
        Assert.Null(site.LogIn(Site.Admin, "wrong"))
        Assert.Contains("Your login attempt was not successful", site.Body)
        Assert.Equal("/control/login.aspx", site.Follow("/control/admin.aspx"))
    End Sub

    <Fact>
    Public Sub LogoffEndsTheSession()
        Dim site As New Site()
        site.LogIn(Site.Admin, "admin")
        site.Get("/control/profile.aspx?logoff=true")
        Assert.Equal("/control/login.aspx", site.Location)
        Assert.Equal("/control/login.aspx", site.Follow("/control/profile.aspx"))
    End Sub

    <Fact>
    Public Sub PasswordChangeChecksTheCurrentPasswordAndTakesTheNewOne()
        Dim email As String = Db.NewContact("first")
        Dim site As New Site()
        ' Without a session, the change-password page redirects to default.aspx instead of showing
        ' its form.
        site.Get("/control/ChangePassword.aspx")
        Assert.Equal("/control/default.aspx", site.Location)
        site.LogIn(email, "first")
        site.Get("/control/ChangePassword.aspx")
        site.Post(ChangeFields("wrong", "second"))
        Assert.Contains("Current password not valid. Please try again.", site.Body)
        site.Post(ChangeFields("first", "second"))
        Assert.Contains("Password successfully changed.", site.Body)
        ' Fresh visitors carry no cookies, so these logins test only the stored password: the old
        ' one is refused and the new one is accepted.
        Assert.Null(New Site().LogIn(email, "first"))
        Assert.Equal("/control/profile.aspx", New Site().LogIn(email, "second"))
    End Sub

    Private Shared Function ChangeFields(current As String, newPassword As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"ctl00$adminContentPlaceholder$tbCurrentPW", current},
            {"ctl00$adminContentPlaceholder$tbPassword", newPassword},
            {"ctl00$adminContentPlaceholder$tbPassword2", newPassword},
            {"ctl00$adminContentPlaceholder$btnChangePW", "Change password"}}
    End Function
End Class
