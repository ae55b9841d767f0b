Imports System.Data.Sql
Imports System.Data.Sqlclient

Public Class organization
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'if user not logged in, default back to login page
        If Session("admincontactID") = Nothing Or Session("admincontactID") < 1 Then
            ' Access depends on the admin keys that Members.btnLoginAs_Command sets. ASP.NET
            ' session keys are case-insensitive, so this reads the value stored as adminContactID.
            Response.Redirect("/control/default.aspx")
        End If
    End Sub

    Protected Sub btnAddOrg_Click(sender As Object, e As EventArgs)
        ' Inserts through the page's data source control, then rebinds the grid so the new
        ' organization appears.
        sqlMyOrganizations.Insert()
        gvOrganizations.DataBind()
    End Sub

End Class
