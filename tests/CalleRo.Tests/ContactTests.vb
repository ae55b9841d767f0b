''' <summary>
''' Posts the contact form and checks both the alert it shows and the mail the site writes as a file
''' into the mail folder. That folder sits under CALLERO_RUN, or under /tmp/callero-run when the
''' variable is unset. The test then makes delivery fail and checks the error alert.
''' </summary>
Public Class ContactTests

    <Fact>
    Public Sub ContactFormMailsTheFiveFieldsAndShowsTheAlert()
        Dim folder As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("CALLERO_RUN"), "/tmp/callero-run"), "mail")
        ' A GUID in the name singles out this run's mail among files left by earlier runs.
        Dim name As String = "Ann " & Guid.NewGuid().ToString("N")
        Dim site As New Site()
        site.Get("/Contact.aspx")
        site.Post(Form(name))
        Assert.Contains("alert('Your contact information has been sent.');", site.Body)
        ' Only mails that contain this test's name count, and Assert.Single demands that exactly
        ' one was written.
        Dim sent = IO.Directory.GetFiles(folder).Select(Function(f) IO.File.ReadAllText(f)).Where(Function(m) m.Contains(name)).ToList()
        Assert.Single(sent)
        Assert.Contains("Name: " & name & ", Agency: Lake Fire, E-mail: ann@callero.example, Phone: 555-0101, Best Time: mornings", sent(0))
        Assert.Contains("X-Envelope-RCPT: <contact@alertdesk.example>", sent(0))
        Assert.Contains("From: dispatch@alertdesk.example", sent(0))
        ' A file in place of the mail folder makes the mail server fail the message.
        IO.Directory.Move(folder, folder & ".away")
        Try
            IO.File.WriteAllText(folder, "")
            site.Post(Form(name))
            Assert.Contains("alert('Your contact information could not be sent. Please try again later.');", site.Body)
        Finally
            ' The blocking file must be deleted before the folder can be moved back to its path.
            IO.File.Delete(folder)
            IO.Directory.Move(folder & ".away", folder)
        End Try
    End Sub

    Private Shared Function Form(name As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"ctl00$Right_Content$tbName", name}, {"ctl00$Right_Content$tbAgency", "Lake Fire"},
            {"ctl00$Right_Content$tbPhone", "555-0101"}, {"ctl00$Right_Content$tbEmail", "ann@callero.example"},
            {"ctl00$Right_Content$tbBestTime", "mornings"}, {"ctl00$Right_Content$btnContact", "Send"}}
    End Function
End Class
