Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class _default1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Every request is sent on to admin.aspx, which then routes to either the profile page or
        ' the login page.
        Response.Redirect("/control/admin.aspx")

    End Sub

End Class
