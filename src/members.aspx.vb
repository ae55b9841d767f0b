Imports System.Data
Imports System.Data.Sql
Imports System.Data.Sqlclient
Imports System.Configuration
Imports System.Web.UI.WebControls

Public Class Members
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only a session whose contactIsAdmin value is set and at least 1 gets the member grid.
        ' Any other session is sent back to the control login page.
        If Session("contactIsAdmin") = Nothing Or Session("contactIsAdmin") < 1 Then
            Response.Redirect("/control/default.aspx")
        Else
            ' The parent grid is rebound on every load, postbacks included, so it always shows the
            ' current rows from the database.
            gvMembers.DataSource = GetParentTableData()
            gvMembers.DataBind()
        End If

    End Sub
    ''' <summary>
    ''' Fills a DataTable from dbo.GetContactUserList for the session's contactID. It runs on load
    ''' and again after a station link is deleted.
    ''' </summary>
    Private Function GetParentTableData() As DataTable
        'GridView Data
        Dim dt As New DataTable
        Using sqlConnection As New SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            sqlConnection.Open()
            Using cmd As New SqlCommand
                With cmd
                    .Connection = sqlConnection
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "dbo.GetContactUserList"
                    .Parameters.AddWithValue("contactID", Session("contactID"))

                End With
                Using sdr As New SqlDataAdapter(cmd)
                    sdr.Fill(dt)
                End Using
            End Using
        End Using
        Return dt
    End Function
    ''' <summary>
    ''' Uses the same pattern as GetParentTableData but calls GetContactUsers. It returns child rows
    ''' for every member of the current contact, and gvMembers_RowDataBound filters them per row.
    ''' </summary>
    Private Function GetChildTableData() As DataTable
        'child GridView Data
        Dim dt As New DataTable
        Using sqlConnection As New SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            sqlConnection.Open()
            Using cmd As New SqlCommand
                With cmd
                    .Connection = sqlConnection
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "GetContactUsers"
                    .Parameters.AddWithValue("contactID", Session("contactID"))
                End With
                Using sdr As New SqlDataAdapter(cmd)
                    sdr.Fill(dt)
                End Using
            End Using
            sqlConnection.Close()
        End Using
        Return dt
    End Function
    Protected Sub gvMembers_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvMembers.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then

            ' This runs for each data row, so every parent row makes its own database call and
            ' then filters the whole result in memory.
            Dim childTable As DataTable = GetChildTableData()

            ' Use new table to filter data using select
            Dim childTableNew As DataTable = childTable.Clone()

            Dim img1 As Image = CType(e.Row.Cells(0).FindControl("img1"), Image)
            Dim lit1 As Literal = CType(e.Row.FindControl("lit1"), Literal)

            ' Gives each row's collapsible placeholder a unique id by adding the row index. For
            ' example, row 2 turns trCollapseGrid into trCollapseGrid2.
            lit1.Text = lit1.Text.Replace("trCollapseGrid", "trCollapseGrid" & e.Row.RowIndex.ToString())

            Dim TrHidden As String = "trCollapseGrid" & e.Row.RowIndex.ToString()

            ' Clicking the first cell calls client-side OpenTable with this row's placeholder id
            ' and the expand image's client id, so only this row's child section toggles.
            e.Row.Cells(0).Attributes.Add("OnClick", "OpenTable('" & TrHidden & "','" & img1.ClientID & "')")

            e.Row.Cells(0).RowSpan = 1

            ' find child GridView control for current row
            Dim gvChild As GridView = CType(e.Row.FindControl("gvChild"), GridView)

            'Select condition data row
            For Each dr As DataRow In childTable.Select("contactID = " & e.Row.Cells(1).Text)
                ' The rows come from a Select filter built from the second cell's text. That cell
                ' must hold a plain numeric contactID: with 42 the filter reads "contactID = 42"
                ' and keeps only that member's child rows.
                childTableNew.ImportRow(dr)
            Next
            gvChild.DataSource = childTableNew
            ' Edit index 0 puts the first child row into edit mode on every bind. An empty child
            ' table renders no rows.
            gvChild.EditIndex = 0
            gvChild.DataBind()
        End If
    End Sub
    Protected Sub btnLoginAs_Command(sender As Object, e As System.Web.UI.WebControls.CommandEventArgs)
        ' CommandArgument is expected as "contactID|firstName". An argument with fewer than two
        ' parts makes the index reads below throw.
        Dim CommandArguments As Array = Split(e.CommandArgument, "|")

        ' The admin's own identity is copied into the admin keys before contactID is overwritten.
        ' The organization page admits only sessions holding adminContactID.
        Session("adminContactID") = Session("contactID")
        Session("adminAccessLevel") = Session("contactAccessLevel")

        Session("contactID") = CommandArguments(0)
        Session("contactLoggedinAsFirstName") = CommandArguments(1)
        ' The impersonated session always gets access level 1, whatever the member's real level.
        Session("contactAccessLevel") = 1

        Response.Redirect("/control/profile.aspx")

    End Sub
    Protected Sub delMemberStation_Command(sender As Object, e As System.Web.UI.WebControls.CommandEventArgs)
        ' CommandArgument is expected as "contactID|stationID", passed in that order to the delete
        ' procedure.
        Dim CommandArguments As Array = Split(e.CommandArgument, "|")

        'DELETE Member FROM X-Ref TABLE
        Dim sqlConnection As New SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
        Dim cmd As SqlCommand
        cmd = New SqlCommand
        Try
            Using cmd
                With cmd
                    .Connection = sqlConnection
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "dbo_DeleteMemberStation"
                    .Parameters.AddWithValue("aContactID", CommandArguments(0))
                    .Parameters.AddWithValue("aStationID", CommandArguments(1))
                End With
            End Using
            sqlConnection.Open()
            cmd.ExecuteNonQuery()
            sqlConnection.Close()
            sqlConnection.Dispose()


            ' Rebinding the parent grid makes the removed link disappear, because the child rows
            ' are fetched again for each row.
            gvMembers.DataSource = GetParentTableData()
            gvMembers.DataBind()

        Catch ex As SqlException
            ' Both handlers close the connection and show the same alert. The page stays as it
            ' was, without a rebind.
            sqlConnection.Close()
            sqlConnection.Dispose()
            ClientScript.RegisterStartupScript(Me.GetType(), "DeleteFailed", "alert('The station could not be removed from the member.');", True)
        Catch ex2 As Exception
            sqlConnection.Close()
            sqlConnection.Dispose()
            ClientScript.RegisterStartupScript(Me.GetType(), "DeleteFailed", "alert('The station could not be removed from the member.');", True)
        End Try


    End Sub

End Class
