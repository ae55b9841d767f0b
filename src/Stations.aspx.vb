Public Class Stations
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'If this is an unauthorized visitor...sorry...get outta here!
        If Session("contactIsAdmin") = Nothing Or Session("contactIsAdmin") < 1 Then
            ' Non-admins go to the control default page, not to login.
            Response.Redirect("/control/default.aspx")
        End If
    End Sub

End Class
