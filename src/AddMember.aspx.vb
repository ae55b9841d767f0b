Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports System.Configuration
Imports System.Web.UI


''' <summary>
''' Page for an admin to look up a contact by cell number, then either link that existing contact to
''' one of the admin's organizations through a modal, or fill in a panel to create a new contact in
''' a chosen organization.
''' </summary>
Public Class AddMember
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set only by btnCheckContact_Click and not kept across postbacks, so the found id is copied
    ''' to Session("tmpMemberID") for btnLink_Click to use on the later request.
    ''' </summary>
    Public intContactID As Int32

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only sessions with a contactIsAdmin value of at least 1 get past this check.
        ' Build_ddlMyOrgs runs on every load, postbacks included, so both organization lists are
        ' rebound before any click handler runs; the handlers take the chosen organization from
        ' the posted form field and check it against these freshly bound items.
        If Session("contactIsAdmin") = Nothing Or Session("contactIsAdmin") < 1 Then
            Response.Redirect("/control/default.aspx")
        Else
            Call Build_ddlMyOrgs()


        End If
    End Sub


    Sub btnCheckContact_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCheckContact.Click
        Dim constr As String = ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString
        Using con As New SqlConnection(constr)
            con.Open()
            Using command As New SqlCommand()
                command.Connection = con
                command.CommandType = CommandType.Text
                command.CommandText = "SELECT contactID FROM contact WHERE contactCellNumber = @contactCellNumber"
                command.Parameters.AddWithValue("@contactCellNumber", tbContactPhone.Text)
                ' ExecuteScalar returns Nothing when no contact has this cell number, and
                ' CInt(Nothing) is 0, so an unknown number falls into the new-member branch below.
                intContactID = CInt(command.ExecuteScalar())
            End Using
        End Using

        ' A match opens the link modal on the client and leaves the id in session; no match
        ' reveals the new-member panel and hides the cell-number panel.
        If intContactID > 0 Then
            Session("tmpMemberID") = intContactID
            runjQueryCode("$('#modalLink').modal('show')")
        Else
            panelNewMember.Enabled = True
            panelNewMember.Visible = True
            panelCell.Visible = False
        End If

    End Sub

    Sub InsertButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' This is the drop-down's client-side name inside the admin content placeholder, so
            ' renaming the control or the placeholder changes the key read here.
            Dim orgID As String = Request("ctl00$adminContentPlaceholder$ddlOrganizations")
            ' The insert runs only when the session has a positive contactOrgID and the posted
            ' value is one of the organizations bound for this admin; otherwise the click does
            ' nothing and shows no message.
            If Session("contactOrgID") > 0 AndAlso orgID IsNot Nothing AndAlso ddlOrganizations.Items.FindByValue(orgID) IsNot Nothing Then
                Dim constr As String = ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString
                Using con As New SqlConnection(constr)
                    con.Open()
                    Using command As New SqlCommand()
                        command.Connection = con
                        command.CommandType = CommandType.StoredProcedure
                        command.CommandText = "dbo.AddNewContact"


                        command.Parameters.AddWithValue("aFirstName", contactFirstName.Text)
                        command.Parameters.AddWithValue("aLastName", contactLastName.Text)
                        command.Parameters.AddWithValue("aCarrierID", contactCarrierID.SelectedValue)
                        command.Parameters.AddWithValue("aCellNumber", contactCellNumber.Text)
                        command.Parameters.AddWithValue("aPassword", contactPassword.Text)
                        command.Parameters.AddWithValue("aEmail", contactEmail.Text)
                        command.Parameters.AddWithValue("aOrgID", orgID)

                        command.ExecuteNonQuery()
                    End Using
                    con.Close()

                    ' Reached only after the stored procedure succeeds; any exception before this
                    ' point lands in a catch block and the page stays put.
                    Response.Redirect("/control/members.aspx")
                End Using

            End If

        Catch sqlex As SqlException
            ' Both catch blocks show the same generic alert, and the exception details are not
            ' shown to the user.
            runjQueryCode("alert('The member could not be added.');")
        Catch ex As Exception
            runjQueryCode("alert('The member could not be added.');")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the organizations for the session's contactID through GetMyOrganizations and binds the
    ''' same table to both drop-downs.
    ''' </summary>
    Sub Build_ddlMyOrgs()
        Dim myOrgs As New DataTable
        Dim sqlCon As New System.Data.SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
        Using (sqlCon)
            sqlCon.Open()

            Using sqlCmd As New SqlCommand
                With sqlCmd
                    .Connection = sqlCon

                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "dbo.[GetMyOrganizations]"
                    .Parameters.AddWithValue("contactID", Session("contactID"))
                End With

                Using sqla As New SqlDataAdapter(sqlCmd)
                    sqla.Fill(myOrgs)
                End Using

            End Using
            sqlCon.Close()
        End Using
        ddlOrganizations.DataSource = myOrgs
        ' The list text comes from the second result column and the value from the first, so the
        ' procedure's column order decides what gets posted as the organization id.
        ddlOrganizations.DataTextField = myOrgs.Columns(1).ToString()
        ddlOrganizations.DataValueField = myOrgs.Columns(0).ToString()
        ddlOrganizations.DataBind()

        ddlOrganizations2.DataSource = myOrgs
        ddlOrganizations2.DataTextField = myOrgs.Columns(1).ToString()
        ddlOrganizations2.DataValueField = myOrgs.Columns(0).ToString()
        ddlOrganizations2.DataBind()

    End Sub

    ''' <summary>
    ''' A new GUID key is used on each call, so several scripts registered in one request do not
    ''' replace each other.
    ''' </summary>
    Public Sub runjQueryCode(ByVal jsCodetoRun As String)
        ' this code runs differnt in AsyncPostbacks so test for that.
        Dim sMgr As ScriptManager = ScriptManager.GetCurrent(Me)
        If sMgr IsNot Nothing AndAlso sMgr.IsInAsyncPostBack Then
            'need to register the script a different way if the page is in an async update panel.
            ScriptManager.RegisterClientScriptBlock(Me, GetType(Page), Guid.NewGuid().ToString(), getjQueryCode(jsCodetoRun), True)
        Else
            Me.ClientScript.RegisterClientScriptBlock(GetType(Page), Guid.NewGuid().ToString(), getjQueryCode(jsCodetoRun), True)
        End If
    End Sub

    ''' <summary>
    ''' Wraps the snippet in $(document).ready so it runs after the page's DOM is built; for
    ''' example, "alert('x')" becomes three lines: the ready opener, the alert, and the closing "
    ''' });".
    ''' </summary>
    Public Function getjQueryCode(ByVal jsCodetoRun As String) As String
        Dim js As New System.Text.StringBuilder()
        js.AppendLine("$(document).ready(function() {")
        js.AppendLine(jsCodetoRun)
        js.AppendLine(" });")
        Return js.ToString()
    End Function

    Sub btnLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLink.Click

        Try
            Dim constr As String = ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString
            Using con As New SqlConnection(constr)
                con.Open()

                Using command As New SqlCommand()
                    command.Connection = con
                    command.CommandType = CommandType.StoredProcedure
                    command.CommandText = "LinkContactToOrg"

                    command.Parameters.AddWithValue("aContactID", Session("tmpMemberID"))
                    Dim orgID As String = Request("ctl00$adminContentPlaceholder$ddlOrganizations2")
                    ' Both parameters are added before the check below, but the command is
                    ' executed only when that check passes.
                    command.Parameters.AddWithValue("aOrgID", orgID)

                    ' Links only when a positive tmpMemberID is in session and the posted value is
                    ' among the second list's bound organizations; otherwise the click does
                    ' nothing silently.
                    If Session("tmpMemberID") > 0 AndAlso orgID IsNot Nothing AndAlso ddlOrganizations2.Items.FindByValue(orgID) IsNot Nothing Then
                        command.ExecuteNonQuery()
                    End If

                    con.Close()
                End Using
            End Using

        Catch sqlex As SqlException
            runjQueryCode("alert('The contact could not be linked to the organization.');")
        Catch ex As Exception
            runjQueryCode("alert('The contact could not be linked to the organization.');")
        End Try
    End Sub

End Class
