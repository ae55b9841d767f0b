Imports System.Text.RegularExpressions

''' <summary>
''' Tests the admin area under /control as Site.Admin, each test against a contact made fresh for
''' it. The fields and constructor make that contact with password pw, look up its contactID by
''' e-mail, link it to station 3 and log the admin in. Every test therefore starts with one station
''' link for the member. MemberLink finds postback targets in the member's row of members.aspx for
''' the log-in-as and remove tests, and NewMemberForm builds the add-member post. Results are read
''' back from the pages, from the redirect in Location and straight from the database through
''' Db.Scalar.
''' </summary>
Public Class AdminPagesTests
    Private Const Pane As String = "ctl00$adminContentPlaceholder$"
    Private ReadOnly admin As New Site()
    ''' <summary>
    ''' Field initializers run in declaration order, so memberEmail exists before memberID is looked
    ''' up by it.
    ''' </summary>
    Private ReadOnly memberEmail As String = Db.NewContact("pw")
    Private ReadOnly memberID As Integer = CInt(Db.Scalar("SELECT contactID FROM contact WHERE contactEmail = @p0", memberEmail))

    Public Sub New()
        ' Station 3 is expected to show on members.aspx as North Ridge Fire - Station #12, which
        ' the listing and remove tests rely on.
        Db.Scalar("SELECT InsertxrefContactStation(@p0, 3)", memberID)
        admin.LogIn(Site.Admin, "admin")
    End Sub

    ''' <summary>The postback target of the member's link with that text on members.aspx.</summary>
    Private Function MemberLink(argument As String) As String
        admin.Get("/control/members.aspx")
        ' Takes the text from the member's id cell up to the end of its table. The match is lazy
        ' and uses Singleline so it can cross lines, and links in other members' rows are left
        ' out.
        Dim row As String = Regex.Match(admin.Body, "<td>" & memberID & "</td>.*?</table>", RegexOptions.Singleline).Value
        ' Captures the target inside the HTML-encoded quotes of __doPostBack, taking only a link
        ' whose text starts with argument. If there is no such link this gives an empty string,
        ' which the remove test checks for.
        Return Regex.Match(row, "__doPostBack\(&#39;([^&]+)&#39;[^""]*"">" & argument).Groups(1).Value
    End Function

    <Fact>
    Public Sub MembersAreListedWithTheirStations()
        admin.Get("/control/members.aspx")
        ' Newlines become spaces so that . matches across lines, and (.(?!</table>))* keeps the
        ' station inside the member's own table. The name and cell are matched loosely as Fay\w+
        ' and 555\w+ because NewContact builds them from a random key.
        Assert.Matches("<td>" & memberID & "</td><td>\s*Fay\w+ Member \(" & memberEmail & ", 555\w+\)(.(?!</table>))*North Ridge Fire - Station #12", admin.Body.Replace(vbLf, " "))
    End Sub

    <Fact>
    Public Sub AdminLogsInAsAMemberAndLogsOffBackToTheirOwnAccount()
        ' Posting only __EVENTTARGET runs the link's postback, as a click would.
        admin.Post(New Dictionary(Of String, String) From {{"__EVENTTARGET", MemberLink("log in as")}})
        Assert.Equal("/control/profile.aspx", admin.Location)
        admin.Get("/control/profile.aspx")
        Assert.Contains("(logged in as " & memberEmail.Split("@"c)(0).Insert(0, "Fay") & ")", admin.Body)
        Assert.Contains(memberEmail, admin.Body)
        ' Logging off while acting as a member is expected to return to the admin's own account,
        ' not to sign out.
        admin.Get("/control/profile.aspx?logoff=true")
        Assert.Equal("/control/profile.aspx", admin.Location)
        admin.Get("/control/profile.aspx")
        Assert.Contains("Welcome Alex  <a href='/control/profile.aspx?logoff=true'>(logoff)</a>", admin.Body)
        Assert.Contains(Site.Admin, admin.Body)
    End Sub

    <Fact>
    Public Sub RemovingAMembersStationUnlinksIt()
        admin.Post(New Dictionary(Of String, String) From {{"__EVENTTARGET", MemberLink("remove")}})
        Assert.Equal(0, CInt(Db.Scalar("SELECT count(*) FROM xref_Contact_Station WHERE contactID = @p0", memberID)))
        ' With its only station gone, the row has no remove link left.
        Assert.Equal("", MemberLink("remove"))
    End Sub

    <Fact>
    Public Sub UnknownCellNumberAddsANewMember()
        ' The number is built from memberID so it is new in each test: member 42 gives 77742.
        Dim cell As String = "777" & memberID
        admin.Get("/control/AddMember.aspx")
        admin.Post(New Dictionary(Of String, String) From {{Pane & "tbContactPhone", cell}, {Pane & "btnCheckContact", "Check"}})
        ' An unknown number is expected to open the new-member form rather than the link dialog.
        Assert.Contains(Pane & "contactFirstName", admin.Body)
        admin.Post(NewMemberForm("1", "Newton", cell, cell & "@callero.example"))
        Assert.Equal("/control/members.aspx", admin.Location)
        admin.Get("/control/members.aspx")
        Assert.Contains("Newton Added (" & cell & "@callero.example, " & cell & ")", admin.Body)
        admin.Get("/control/AddMember.aspx")
        admin.Post(New Dictionary(Of String, String) From {{Pane & "tbContactPhone", cell & "0"}, {Pane & "btnCheckContact", "Check"}})
        ' Same e-mail with a new cell number: the add must fail, with no redirect and with the
        ' page's alert.
        admin.Post(NewMemberForm("1", "Twice", cell & "0", cell & "@callero.example"))
        Assert.Null(admin.Location)
        Assert.Contains("alert('The member could not be added.');", admin.Body)
    End Sub

    ''' <summary>The new-member form's fields, posted with its button.</summary>
    Private Shared Function NewMemberForm(orgID As String, firstName As String, cell As String, email As String) As Dictionary(Of String, String)
        ' The last name is always Added, so members.aspx shows firstName Added (email, cell), as
        ' UnknownCellNumberAddsANewMember checks.
        Return New Dictionary(Of String, String) From {
            {Pane & "ddlOrganizations", orgID}, {Pane & "contactFirstName", firstName}, {Pane & "contactLastName", "Added"},
            {Pane & "contactEmail", email}, {Pane & "contactCellNumber", cell},
            {Pane & "contactCarrierID", "2"}, {Pane & "contactPassword", "secret"}, {Pane & "InsertButton", "Add member"}}
    End Function

    <Fact>
    Public Sub KnownCellNumberOpensTheDialogThatLinksTheContactToAnOrganization()
        Dim orgID As Integer = CInt(Db.Scalar("INSERT INTO Organization (orgName) VALUES (@p0) RETURNING orgID", "Org " & memberID))
        Db.Scalar("SELECT LinkContactToOrg(1, @p0)", orgID)
        ' The member's own cell number, so Check finds an existing contact.
        Dim cell As String = CStr(Db.Scalar("SELECT contactCellNumber FROM contact WHERE contactID = @p0", memberID))
        admin.Get("/control/AddMember.aspx")
        admin.Post(New Dictionary(Of String, String) From {{Pane & "tbContactPhone", cell}, {Pane & "btnCheckContact", "Check"}})
        Assert.Contains("$('#modalLink').modal('show')", admin.Body)
        admin.Post(New Dictionary(Of String, String) From {{Pane & "ddlOrganizations2", CStr(orgID)}, {Pane & "btnLink", "Link"}})
        ' The link dialog's post must add one xref_Contact_Org row for this member and
        ' organisation.
        Assert.Equal(1, CInt(Db.Scalar("SELECT count(*) FROM xref_Contact_Org WHERE contactID = @p0 AND orgID = @p1", memberID, orgID)))
    End Sub

    <Fact>
    Public Sub OrganizationNotOfTheAdminsIsRefused()
        Dim orgID As Integer = CInt(Db.Scalar("INSERT INTO Organization (orgName) VALUES ('Not mine') RETURNING orgID"))
        admin.Get("/control/AddMember.aspx")
        ' A check comes first, so the new-member form is on the page to post.
        admin.Post(New Dictionary(Of String, String) From {{Pane & "tbContactPhone", "000"}, {Pane & "btnCheckContact", "Check"}})
        ' The organisation was made with no link, so the add is expected to be refused: no
        ' redirect and no contact with that cell.
        admin.Post(NewMemberForm(CStr(orgID), "Not", "888" & orgID, "not" & orgID & "@callero.example"))
        Assert.Null(admin.Location)
        Assert.Equal(0, CInt(Db.Scalar("SELECT count(*) FROM contact WHERE contactCellNumber = @p0", "888" & orgID)))
    End Sub

    <Fact>
    Public Sub MemberIsLinkedToAStation()
        Db.Scalar("SELECT InsertxrefContactStation(1, 4)")
        admin.Get("/control/modal_xref_memberstation.aspx")
        ' With a referrer, the save is expected to redirect back to the modal page. The second
        ' post below turns the referrer off and expects members.aspx instead.
        admin.Post(New Dictionary(Of String, String) From {{"ddlMembers", CStr(memberID)}, {"ddlStations", "4"}, {"save", "Save"}, {"__EVENTTARGET", "save"}})
        Assert.Equal("/control/modal_xref_memberstation.aspx", admin.Location)
        admin.Get("/control/members.aspx")
        Assert.Matches("<td>" & memberID & "</td>(.(?!</table>))*Lake Township Fire - Station #7", admin.Body.Replace(vbLf, " "))
        admin.Get("/control/modal_xref_memberstation.aspx")
        admin.SendsReferrer = False
        ' There is no save field here, so __EVENTTARGET alone must raise the save postback.
        admin.Post(New Dictionary(Of String, String) From {{"ddlMembers", CStr(memberID)}, {"ddlStations", "1"}, {"__EVENTTARGET", "save"}})
        Assert.Equal("/control/members.aspx", admin.Location)
        Assert.Equal(1, CInt(Db.Scalar("SELECT count(*) FROM xref_Contact_Station WHERE contactID = @p0 AND stationID = 1", memberID)))
    End Sub

    <Fact>
    Public Sub OrganizationIsAddedWhileActingAsAMember()
        admin.Get("/control/organization.aspx")
        ' As plain admin, the organisation page sends the browser away; only after acting as a
        ' member does it show the add form.
        Assert.Equal("/control/default.aspx", admin.Location)
        admin.Post(New Dictionary(Of String, String) From {{"__EVENTTARGET", MemberLink("log in as")}})
        admin.Get("/control/organization.aspx")
        admin.Post(New Dictionary(Of String, String) From {
            {"ctl00$adminContentPlaceholder$fvNewOrg$tbOrgName", "Station Org " & memberID},
            {"ctl00$adminContentPlaceholder$fvNewOrg$tbOrgCity", "Elm"},
            {"ctl00$adminContentPlaceholder$fvNewOrg$btnAddOrg", "Add organization"}})
        admin.Get("/control/organization.aspx")
        ' The new organisation is listed with its city after a reload.
        Assert.Contains("<td>Station Org " & memberID & "</td><td>Elm</td>", admin.Body)
    End Sub

    <Fact>
    Public Sub StationsPageListsTheContactsStations()
        admin.Get("/control/Stations.aspx")
        Assert.Contains("<td>Cedar Valley Fire - Station #1</td><td>Cedar Valley</td><td>IA</td>", admin.Body)
    End Sub

    <Fact>
    Public Sub NonAdminsAreSentAway()
        Dim member As New Site()
        member.LogIn(memberEmail, "pw")
        ' A member's login is expected to be turned back to default.aspx from each admin-only
        ' page.
        For Each page As String In {"members.aspx", "AddMember.aspx", "Stations.aspx"}
            member.Get("/control/" & page)
            Assert.Equal("/control/default.aspx", member.Location)
        Next
    End Sub
End Class
