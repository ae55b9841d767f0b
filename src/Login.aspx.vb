Imports System.Web
Imports System.Web.Security

Public Class Login
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ReturnUrl is carried to registration encoded; if absent, the parameter is empty.
        Me.RegisterHyperLink.NavigateUrl = "Register.aspx?ReturnUrl=" & HttpUtility.UrlEncode(Request.QueryString("ReturnUrl"))
    End Sub

    ''' <summary>
    ''' Contacts log in with their e-mail and password; the session then carries who they are. A
    ''' wrong pair leaves the session as it was and the control shows its failure text.
    ''' </summary>
    Protected Sub myLogin_Authenticate(ByVal sender As Object, ByVal e As AuthenticateEventArgs) Handles myLogin.Authenticate
        Using connection As New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            connection.Open()
            Using command As New SqlClient.SqlCommand("dbo.ContactLogin", connection)
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.AddWithValue("contactEmail", myLogin.UserName)
                command.Parameters.AddWithValue("contactPassword", myLogin.Password)
                Using reader As SqlClient.SqlDataReader = command.ExecuteReader()
                    If Not reader.Read() Then Return
                    Session("contactID") = reader("contactID")
                    Session("contactFirstName") = reader("contactFirstName")
                    Session("contactIsAdmin") = reader("contactIsAdmin")
                    Session("contactOrgID") = reader("contactOrgID")
                    Session("contactAccessLevel") = reader("contactAccessLevel")
                End Using
            End Using
        End Using
        Response.Redirect("/control/profile.aspx")
    End Sub

End Class
