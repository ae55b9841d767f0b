''' <summary>
''' Drives the site's account pages through a Site client, the way a browser would. Each test GETs a
''' form, posts its ASP.NET field names, then checks the redirect in Location, the AUTH cookie, the
''' page text or the membership table. Register fills the first step of the register wizard and is
''' shared by most tests. xUnit builds a new instance for each test, so each test starts with its
''' own Site and random userName. A test that needs a second account or a second browser changes
''' userName or makes a new Site.
''' </summary>
Public Class AccountTests
    ''' <summary>
    ''' Prefixes of the wizard's and the change-password control's posted field names. A value
    ''' posted under any other name is not read by the page, so these must change whenever those
    ''' controls are renamed or moved.
    ''' </summary>
    Private Const Wizard As String = "ctl00$adminContentPlaceholder$RegisterUser$"
    Private Const Change As String = "ctl00$Right_Content$ChangeUserPassword$ChangePasswordContainerID$"
    Private site As New Site()
    ''' <summary>
    ''' Eight hex characters of a new GUID, so accounts left by earlier tests and runs in the shared
    ''' database do not make registration fail as a taken name.
    ''' </summary>
    Private userName As String = "user" & Guid.NewGuid().ToString("N").Substring(0, 8)

    ''' <summary>Registers userName on control/Register.aspx with that ReturnUrl; returns where it was sent.</summary>
    Private Function Register(returnUrl As String) As String
        site.Get("/control/Register.aspx?ReturnUrl=" & Uri.EscapeDataString(returnUrl))
        site.Post(New Dictionary(Of String, String) From {
            {Wizard & "ctl02$UserName", userName}, {Wizard & "ctl02$Password", "secret1"},
            {Wizard & "ctl02$ConfirmPassword", "secret1"}, {Wizard & "ctl02$Email", userName & "@callero.example"},
            {Wizard & "CustomNavigationTemplateContainerID0$StepNextButtonButton", "Create User"}})
        ' Where the registration sent the browser. TakenUserNameShowsTheWizardsError expects
        ' Nothing here when registration failed and the wizard was shown again.
        Return site.Location
    End Function

    <Fact>
    Public Sub RegisteringSignsInAndGoesToALocalReturnUrl()
        Assert.Equal("/control/admin.aspx", Register("/control/admin.aspx"))
        ' The AUTH cookie shows that registering also signed the new user in.
        Assert.Contains("AUTH=", site.Cookies)
    End Sub

    <Fact>
    Public Sub ForeignReturnUrlsAreDroppedForTheSiteRoot()
        ' An absolute URL to another host must not be followed.
        Assert.Equal("/", Register("http://elsewhere.example/"))
        ' The first registration took userName and signed this Site in, so the second case uses
        ' another name and a fresh Site.
        userName &= "b"
        site = New Site()
        ' A protocol-relative URL also names another host and is dropped the same way.
        Assert.Equal("/", Register("//elsewhere.example"))
        site.Get("/")
        ' A signed-in user who comes back to the root is sent on to the admin page.
        Assert.Equal("/control/admin.aspx", site.Location)
    End Sub

    <Fact>
    Public Sub TakenUserNameShowsTheWizardsError()
        Register("/control/admin.aspx")
        ' The same name a second time gives no redirect, and the wizard shows its duplicate-name
        ' message.
        Assert.Null(Register("/control/admin.aspx"))
        Assert.Contains("Please enter a different user name.", site.Body)
    End Sub

    <Fact>
    Public Sub CreateAccountPageCreatesAnAccount()
        site.Get("/createAccount.aspx")
        ' The step container's part of the field names is read from the page rather than fixed.
        ' With no match the prefix is empty, and every field below is posted under a wrong name.
        Dim stepName As String = Text.RegularExpressions.Regex.Match(site.Body, "name=""(ctl00\$Right_Content\$CreateUserWizard1\$\w+\$)UserName""").Groups(1).Value
        site.Post(New Dictionary(Of String, String) From {
            {stepName & "UserName", userName}, {stepName & "Password", "secret1"}, {stepName & "ConfirmPassword", "secret1"},
            {stepName & "Email", userName & "@callero.example"},
            {"ctl00$Right_Content$CreateUserWizard1$CustomNavigationTemplateContainerID0$StepNextButtonButton", "Create User"}})
        Assert.Contains("Your account has been successfully created.", site.Body)
        ' Exactly one membership row, so the page neither failed silently nor created the user
        ' twice.
        Assert.Equal(1, CInt(Db.Scalar("SELECT count(*) FROM aspnet_Membership WHERE UserName = @p0", userName)))
    End Sub

    <Fact>
    Public Sub PasswordIsChangedWithTheRightCurrentPasswordOnly()
        Register("/control/admin.aspx")
        site.Get("/ChangePassword.aspx")
        ' A wrong current password must leave the password unchanged and show the control's error.
        site.Post(ChangeFields("wrong11", "secret2"))
        Assert.Contains("Password incorrect or New Password invalid.", site.Body)
        site.Post(ChangeFields("secret1", "secret2"))
        ' The Continue button of the success view is what leads to ChangePasswordSuccess.aspx.
        site.Post(New Dictionary(Of String, String) From {{"ctl00$Right_Content$ChangeUserPassword$SuccessContainerID$ContinuePushButton", "Continue"}})
        Assert.Equal("/ChangePasswordSuccess.aspx", site.Location)
        ' Fresh Sites keep both logins off this session's cookie: the old password now fails, and
        ' the new one lands on the admin page.
        Assert.Null(New Site().LogInUser(userName, "secret1"))
        Assert.Equal("/control/admin.aspx", New Site().LogInUser(userName, "secret2"))
    End Sub

    <Fact>
    Public Sub LoginUserControlSignsAnAccountIn()
        Register("/control/admin.aspx")
        Dim visitor As New Site()
        ' A wrong password must give no redirect and leave the login control's failure text in
        ' Body.
        Assert.Null(visitor.LogInUser(userName, "wrong11"))
        Assert.Contains("Your login attempt was not successful", visitor.Body)
        Assert.Equal("/control/admin.aspx", visitor.LogInUser(userName, "secret1"))
        Assert.Contains("AUTH=", visitor.Cookies)
    End Sub

    Private Shared Function ChangeFields(current As String, newPassword As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {Change & "CurrentPassword", current}, {Change & "NewPassword", newPassword},
            {Change & "ConfirmNewPassword", newPassword}, {Change & "ChangePasswordPushButton", "Change Password"}}
    End Function
End Class
