' Contact form page: clicking the button joins the name, agency, e-mail, phone and best-time
' fields into one plain-text line. It mails that line over SMTP, then shows a browser alert saying
' whether sending worked.
Imports System.Net.Mail

Public Class Contact
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub btnContact_Click(sender As Object, e As EventArgs) Handles btnContact.Click
        ' Fields are joined as typed: name Ann and agency Fire give "Name: Ann, Agency: Fire,
        ' E-mail: ...".
        Dim body As String = "Name: " + tbName.Text + ", Agency: " + tbAgency.Text + ", E-mail: " + tbEmail.Text + ", Phone: " + tbPhone.Text + ", Best Time: " + tbBestTime.Text

        Try
            Dim myMail As New MailMessage("contact@alertdesk.example", "contact@alertdesk.example")
            ' This replaces the sender given to the constructor, so the mail comes from the
            ' dispatch address.
            myMail.From = New MailAddress("dispatch@alertdesk.example")
            myMail.Subject = "Website contact form"
            myMail.Body = body
            myMail.IsBodyHtml = False
            Dim smtp As New SmtpClient()
            smtp.Credentials = New Net.NetworkCredential("dispatch@alertdesk.example", "<smtp-password>")
            ' Port 587 with EnableSsl makes the client switch to TLS before it signs in.
            smtp.Port = 587
            smtp.EnableSsl = True
            smtp.Host = "smtp.office365.com"
            smtp.Send(myMail)
            ' Registered only after Send returns; a failed send shows the failure alert below.
            ClientScript.RegisterStartupScript(Me.GetType(), "ContactSent", "alert('Your contact information has been sent.');", True)

        Catch ex As Exception
            ' Any exception raised while building or sending ends here; the visitor sees a retry
            ' alert and the error is dropped.
            ClientScript.RegisterStartupScript(Me.GetType(), "ContactFailed", "alert('Your contact information could not be sent. Please try again later.');", True)
        End Try
    End Sub
End Class
