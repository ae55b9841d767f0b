Option Explicit On

Imports System.Web.UI.WebControls
Imports System.Web.UI

Public Class Admin1
    Inherits System.Web.UI.MasterPage

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' The welcome label stays hidden unless the session holds a non-empty first name.
        If Session("contactFirstName") <> "" Then

            ' A positive adminContactID switches to the longer form that also shows the
            ' logged-in-as name. Every session value is HTML-encoded because it is joined into raw
            ' markup.
            If Session("adminContactID") > 0 Then
                lblWelcome.Text = "Welcome " + Server.HtmlEncode(Session("contactFirstName")) + "<div style=""font-size:10px;"">(logged in as " + Server.HtmlEncode(Session("contactLoggedinAsFirstName")) + ")<br /><a href='/control/profile.aspx?logoff=true'>(logoff " + Server.HtmlEncode(Session("contactLoggedinAsFirstName")) + ")</a></div>"
            Else
                lblWelcome.Text = "Welcome " + Server.HtmlEncode(Session("contactFirstName")) + "  <a href='/control/profile.aspx?logoff=true'>(logoff)</a>"
            End If

            lblWelcome.Visible = True

        End If

    End Sub


End Class
