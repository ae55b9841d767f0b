Imports System.Data
Imports System.Data.Sql
Imports System.Data.Sqlclient
Imports System.Configuration

Public Class modal_xref_memberstation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' With no contactID, or one below 1, nothing is bound. The dropdowns stay empty, so save_Click
    ''' finds no matching item and exits.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'if user not logged in, load nothing
        If Session("contactID") = Nothing Or Session("contactID") < 1 Then
            Exit Sub
        Else
            LoadMembers()
            LoadStations()
        End If
    End Sub
    ''' <summary>
    ''' Binds ddlMembers by column position, not name: column 0 is the value and column 1 is the
    ''' text. Reordering the procedure's columns changes what the dropdown shows and saves.
    ''' </summary>
    Private Sub LoadMembers()
        'CONTACTS RECORDS for current user
        Dim dt As New DataTable

        Using sqlConnection As New SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            sqlConnection.Open()
            Using cmd As New SqlCommand
                With cmd
                    .Connection = sqlConnection
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "[GetContactUserList]"
                    .Parameters.AddWithValue("contactID", Session("contactID"))
                End With
                Using sdr As New SqlDataAdapter(cmd)
                    sdr.Fill(dt)
                End Using
            End Using
            sqlConnection.Close()
        End Using


        ddlMembers.DataSource = dt
        ddlMembers.DataTextField = dt.Columns(1).ToString
        ddlMembers.DataValueField = dt.Columns(0).ToString
        ddlMembers.DataBind()

    End Sub
    ''' <summary>
    ''' Binds ddlStations by position, using column 8 for the text and column 1 for the value. The
    ''' procedure's result therefore needs at least nine columns.
    ''' </summary>
    Private Sub LoadStations()
        'load stations for the current contact to list as dropdown list.
        Dim dt As New DataTable

        'gvStations Data
        Using sqlConnection As New SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            sqlConnection.Open()
            Using cmd As New SqlCommand
                With cmd
                    .Connection = sqlConnection
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "GetContactStations"
                    .Parameters.AddWithValue("contactID", Session("contactID"))
                End With
                Using sdr As New SqlDataAdapter(cmd)
                    sdr.Fill(dt)
                End Using
            End Using
            sqlConnection.Close()
        End Using

        ddlStations.DataSource = dt
        ddlStations.DataTextField = dt.Columns(8).ToString
        ddlStations.DataValueField = dt.Columns(1).ToString
        ddlStations.DataBind()
    End Sub

    'Saves the Member to Station X-REF Table after dropdowns are selected
    Protected Sub save_Click(sender As Object, e As EventArgs) Handles save.Click
        'only members and stations listed for the current contact can be linked
        Dim memberID As String = Request("ddlMembers")
        Dim stationID As String = Request("ddlStations")
        ' The raw posted values are read by control name and accepted only if they match an item
        ' bound in this request. Page_Load runs before this click handler and rebinds both lists
        ' from the database, so only the current contact's members and stations can pass. A
        ' missing or unknown value exits silently.
        If memberID Is Nothing OrElse ddlMembers.Items.FindByValue(memberID) Is Nothing _
            OrElse stationID Is Nothing OrElse ddlStations.Items.FindByValue(stationID) Is Nothing Then
            Exit Sub
        End If
        Try
            Using sqlConnection As New SqlConnection(ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
                sqlConnection.Open()
                Using cmd As New SqlCommand
                    With cmd
                        .Connection = sqlConnection
                        .CommandType = CommandType.StoredProcedure
                        .CommandText = "InsertxrefContactStation"
                        .Parameters.AddWithValue("aContactID", memberID)
                        .Parameters.AddWithValue("aStationID", stationID)
                        ' The insert runs inside the With block on the already opened connection.
                        ' Any database error goes to the handlers below.
                        cmd.ExecuteNonQuery()
                    End With
                End Using
                sqlConnection.Close()

                'return to calling page, or to the members list when the browser sent none
                Response.Redirect(If(Request.UrlReferrer Is Nothing, "/control/members.aspx", Request.UrlReferrer.ToString()))
            End Using

        Catch ex As SqlException
            ' On any failure an alert is shown and no redirect happens, so the user stays on the
            ' modal with their selections.
            ClientScript.RegisterStartupScript(Me.GetType(), "SaveFailed", "alert('The member could not be linked to the station.');", True)
        Catch ex As Exception
            ClientScript.RegisterStartupScript(Me.GetType(), "SaveFailed", "alert('The member could not be linked to the station.');", True)
        End Try
    End Sub
End Class
