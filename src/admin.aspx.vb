Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class admin
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A session holding a positive contactID goes to the profile page; anything else goes to
        ' the login page.
        If Session("contactID") <> Nothing Or Session("contactID") > 0 Then
            Response.Redirect("/control/profile.aspx")
        Else
            Response.Redirect("/control/login.aspx")
        End If
    End Sub

End Class
