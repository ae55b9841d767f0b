Imports System.Text.RegularExpressions

Public Class ProfileTests
    Private Const Pane As String = "ctl00$adminContentPlaceholder$"
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own visitor, logged in by
    ''' the constructor as a newly created contact.
    ''' </summary>
    Private ReadOnly site As New Site()

    Public Sub New()
        site.LogIn(Db.NewContact("pw"), "pw")
        site.Get("/control/profile.aspx")
    End Sub

    ''' <summary>The index of the accordion pane that the page shows open.</summary>
    Private Function OpenPane() As Integer
        ' Matches come in page order, so FindIndex gives the zero-based position of the pane with
        ' display:block, or -1 when no pane is open.
        Dim panes = Regex.Matches(site.Body, "class=""accordionContent"" style=""display:(\w+)""").Cast(Of Match)().ToList()
        Return panes.FindIndex(Function(m) m.Groups(1).Value = "block")
    End Function

    Private Function Checked(name As String) As Boolean
        ' A box counts as checked only if checked="checked" follows its name attribute inside the
        ' same tag.
        Return Regex.IsMatch(site.Body, "name=""" & Regex.Escape(Pane & name) & """[^>]*checked=""checked""")
    End Function

    <Fact>
    Public Sub PersonalInfoIsEditedAndTheStationsPaneOpens()
        site.Post(New Dictionary(Of String, String) From {{"__EVENTTARGET", Pane & "FormViewPersonalInfo$btnEdit"}})
        ' The contact's current cell number is read from the edit form and reused, both as the
        ' cell field and inside the new email.
        Dim cell As String = Regex.Match(site.Body, "value=""([^""]+)"" name=""[^""]*tbCell""").Groups(1).Value
        site.Post(New Dictionary(Of String, String) From {
            {"__EVENTTARGET", Pane & "FormViewPersonalInfo$btnUpdate"},
            {Pane & "FormViewPersonalInfo$tbFirstName", "Renamed"},
            {Pane & "FormViewPersonalInfo$tbLastName", "Person"},
            {Pane & "FormViewPersonalInfo$tbEmail", "renamed" & cell & "@callero.example"},
            {Pane & "FormViewPersonalInfo$tbCell", cell},
            {Pane & "FormViewPersonalInfo$ddlCarrier", "3"}})
        ' After personal info is saved, the page opens the pane at index 1, the second one, which
        ' holds the stations.
        Assert.Equal(1, OpenPane())
        site.Get("/control/profile.aspx")
        Assert.Contains("Renamed Person, renamed" & cell & "@callero.example, cell " & cell & " (T-Mobile)", site.Body)
    End Sub

    <Fact>
    Public Sub StationListIsSavedAndUncheckedStationsLeaveTheAlertSettings()
        ' Only checked boxes are posted, as a browser does, so this saves stations 1 and 2 and
        ' leaves station 0 unchecked.
        site.Post(New Dictionary(Of String, String) From {
            {Pane & "chklistStations$1", site.Checkbox(Pane & "chklistStations$1")}, {Pane & "chklistStations$2", site.Checkbox(Pane & "chklistStations$2")}, {Pane & "btnUpdateStations", "Save stations"}})
        Assert.Equal(2, OpenPane())
        site.Get("/control/profile.aspx")
        Assert.True(Checked("chklistStations$1") AndAlso Checked("chklistStations$2") AndAlso Not Checked("chklistStations$0"))
        Assert.Contains("<td>2</td>", site.Body)
        ' Saving only station 2 unchecks station 1, and the assertions then expect the
        ' "<td>2</td>" row gone from the alert settings while "<td>4</td>" stays.
        site.Post(New Dictionary(Of String, String) From {{Pane & "chklistStations$2", site.Checkbox(Pane & "chklistStations$2")}, {Pane & "btnUpdateStations", "Save stations"}})
        site.Get("/control/profile.aspx")
        Assert.False(Checked("chklistStations$1"))
        Assert.DoesNotContain("<td>2</td>", site.Body)
        Assert.Contains("<td>4</td>", site.Body)
    End Sub

    <Fact>
    Public Sub AlertSettingsOfAStationAreSaved()
        site.Post(New Dictionary(Of String, String) From {{Pane & "chklistStations$2", site.Checkbox(Pane & "chklistStations$2")}, {Pane & "btnUpdateStations", "Save stations"}})
        site.Get("/control/profile.aspx")
        ' This is the prefix of the checkboxes ctl00 to ctl03 in one child-grid row; ctl04 in the
        ' same row is posted as the event target that saves it.
        Dim child As String = "gvAlertsSettings$ctl02$gvChild$ctl02$"
        Assert.True(Checked(child & "ctl00") AndAlso Not Checked(child & "ctl01"))
        ' Only ctl01 and ctl03 are sent as "on", and omitted boxes count as unchecked, so ctl00,
        ' which was on before, is expected off afterwards.
        site.Post(New Dictionary(Of String, String) From {
            {"__EVENTTARGET", Pane & child & "ctl04"}, {Pane & child & "ctl01", "on"}, {Pane & child & "ctl03", "on"}})
        site.Get("/control/profile.aspx")
        Assert.True(Not Checked(child & "ctl00") AndAlso Checked(child & "ctl01") AndAlso Not Checked(child & "ctl02") AndAlso Checked(child & "ctl03"))
    End Sub

    <Fact>
    Public Sub AlertScheduleIsAddedAndListed()
        ' The station is saved first and the page reloaded, so the add-schedule form is posted
        ' with a fresh page's hidden fields.
        site.Post(New Dictionary(Of String, String) From {{Pane & "chklistStations$2", site.Checkbox(Pane & "chklistStations$2")}, {Pane & "btnUpdateStations", "Save stations"}})
        site.Get("/control/profile.aspx")
        site.Post(New Dictionary(Of String, String) From {
            {Pane & "fvAddAlertSchedule$ddlStation", "4"}, {Pane & "fvAddAlertSchedule$ddlInterval", "3"},
            {Pane & "fvAddAlertSchedule$ddlMode", "2"}, {Pane & "fvAddAlertSchedule$btnAddAlert", "Add schedule"}})
        site.Get("/control/profile.aspx")
        ' The assertion expects the posted station, interval and mode values 4, 3 and 2 to be
        ' listed by their display names.
        Assert.Contains("<td>Lake Township Fire - Station #7</td><td>Weekends</td><td>MMS</td>", site.Body)
    End Sub

    <Fact>
    Public Sub VisitorWithoutASessionIsSentToLogin()
        Dim visitor As New Site()
        visitor.Get("/control/profile.aspx")
        Assert.Equal("/control/login.aspx", visitor.Location)
    End Sub
End Class
