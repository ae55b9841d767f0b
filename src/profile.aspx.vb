' Serves a signed-in contact's profile page: it checks the session, lists the stations the contact
' is linked to, and saves their per-station alert settings and station selections.
' Session("contactID") is the shared state that the station and settings queries filter on, and
' the load handler redirects away when it is missing. Binding the parent grid raises RowDataBound
' for each station row, which fetches the contact's alert settings, keeps that station's rows and
' binds them to a child grid opened in edit mode. Posting a child row runs the settings update,
' while saving the station checklist rewrites the contact's station links and then rebinds the
' parent grid so the change shows.
Imports AjaxControlToolkit
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration

Public Class profile
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The first request binds the alert settings grid; postbacks keep it from view state, so the
    ''' values a user posts in a child grid reach its update handler.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'if the visitor wants to logoff, redirect to the login page (after clearing sessions)
        If Request.QueryString("logoff") = "true" Then
            'if session("adminContactID") has a value, this is an admin that has decided to return to their account
            If Session("adminContactID") > 0 Then
                ' Swaps the admin's saved ID and access level back into the active session keys
                ' and clears the keys used while acting as another contact.
                Session("contactID") = Session("adminContactID")
                Session("contactAccessLevel") = Session("adminAccessLevel")
                Session("adminContactID") = Nothing
                Session("contactLoggedinAsFirstName") = Nothing
                ' Returns the admin to the page that linked to logoff, or to this page when none is sent.
                Response.Redirect(If(Request.UrlReferrer Is Nothing, "/control/profile.aspx", Request.UrlReferrer.ToString))
            Else 'if not...then kill the session
                ' An ordinary logoff drops every session value before sending the visitor to the
                ' login page.
                Session.Clear()
                Response.Redirect("/control/login.aspx")
            End If
        End If
        'If this is an unauthorized visitor...sorry...get outta here!
        If Session("contactID") = Nothing Or Session("contactID") < 1 Then
            ' Response.Redirect ends the request here, so a visitor without a positive contact ID
            ' never reaches the grid binding below.
            Response.Redirect("/control/login.aspx")
        ElseIf Not IsPostBack Then
            ' Each bound row raises gvAlertSettings_RowDataBound, which builds that row's child
            ' grid.
            Me.gvAlertsSettings.DataSource = GetParentTableData()
            Me.gvAlertsSettings.DataBind()
        End If
    End Sub

    Protected Sub FormViewPersonalInfo_ItemUpdated(sender As Object, e As System.Web.UI.WebControls.FormViewUpdatedEventArgs) Handles FormViewPersonalInfo.ItemUpdated
        ' Keeps the accordion on pane index 1 after the personal info form saves.
        Me.accordionProfile.SelectedIndex = 1
    End Sub

    'this function creates a table based on all the stations the user is listed as a contact for
    Private Function GetParentTableData() As System.Data.DataTable
        Dim table As New DataTable()
        Using connection As New SqlConnection(
            ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            connection.Open()
            Using command As New SqlCommand()
                command.Connection = connection
                command.CommandType = CommandType.Text
                ' Builds one display label per station, e.g. name, type and number 12 give "Name
                ' Type - Station #12"; stationNumber is cast because + between varchar and a
                ' number would make SQL Server try a numeric conversion.
                command.CommandText = "SELECT S.stationID, (S.stationName + ' ' +S.stationType + ' - Station #' + cast(S.stationNumber as varchar)) as StationName " & _
                    "FROM Station S " & _
                    "JOIN xref_Contact_Station CS ON CS.stationID = S.stationID " & _
                    "WHERE CS.contactID = @contactID"
                ' Only stations linked to the session contact in xref_Contact_Station come back; a
                ' contact with no links gets an empty table and no grid rows.
                command.Parameters.AddWithValue("@contactID", Session("contactID"))
                Using Data As New SqlDataAdapter(command)
                    Data.Fill(table)
                End Using
            End Using
        End Using
        Return table
    End Function

    ''' <summary>
    ''' Returns every alert setting row for the session contact across all their stations; the row
    ''' handler below narrows it to one station.
    ''' </summary>
    Private Function GetChildTableData() As DataTable
        Dim table As New DataTable()
        Using connection As New SqlConnection(
            ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            connection.Open()
            Using command As New SqlCommand()
                command.Connection = connection
                command.CommandType = CommandType.StoredProcedure
                command.CommandText = "GetUserAlertStationSettings"
                command.Parameters.AddWithValue("contactID", Session("contactID"))
                Using Data As New SqlDataAdapter(command)
                    Data.Fill(table)
                End Using
            End Using
            connection.Close()
        End Using
        Return table
    End Function

    Protected Sub gvAlertSettings_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvAlertsSettings.RowDataBound
        If (e.Row.RowType = DataControlRowType.DataRow) Then
            ' Each parent data row reloads the contact's full settings, which are then narrowed to
            ' this row's station.
            Dim dt As DataTable = GetChildTableData()
            ' Clone copies only the columns, so dtNew starts empty with the same schema as dt.
            Dim dtNew As DataTable = dt.Clone
            Dim row As DataRow
            Dim rows() As DataRow

            Dim img As Image = CType(e.Row.Cells(0).FindControl("img1"), Image)
            Dim lit As Literal = CType(e.Row.FindControl("lit1"), Literal)
            ' Suffixes the row index so each row's collapsible section gets its own id, e.g. row 2
            ' becomes trCollapseGrid2, the same id passed to OpenTable below.
            lit.Text = lit.Text.Replace("trCollapseGrid", "trCollapseGrid" & e.Row.RowIndex.ToString())
            Dim tr As String = "trCollapseGrid" & e.Row.RowIndex.ToString()
            ' Clicking the first cell calls the client script OpenTable with that section id and
            ' the arrow image's client id.
            e.Row.Cells(0).Attributes.Add("OnClick", "OpenTable('" & tr & "','" & img.ClientID & "')")
            e.Row.Cells(0).RowSpan = 1

            Dim gv As GridView = CType(e.Row.FindControl("gvChild"), GridView)

            'push relevant records into new table to avoid any issues with primary keys invalidation
            rows = dt.Select("stationID = " & e.Row.Cells(1).Text)
            ' rows holds the settings whose stationID equals the second cell's text, e.g. 5; that
            ' column must render the bare ID for the filter to match anything.
            For Each row In rows
                dtNew.ImportRow(row)
            Next

            gv.DataSource = dtNew
            ' EditIndex 0 opens the first child row for editing at once, so its values can be
            ' posted to gvChild_RowUpdating without an Edit click.
            gv.EditIndex = 0
            gv.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Reads the edited child row's values by key and saves them through
    ''' UpdateUserAlertStationSettings.
    ''' </summary>
    Protected Sub gvChild_RowUpdating(sender As Object, e As GridViewUpdateEventArgs)
        Dim cell As Boolean
        Dim mms As Boolean
        Dim email As Boolean
        Dim sms As Boolean
        Dim stationID As Integer
        Dim alertID As Integer
        ' Copying NewValues into a DictionaryEntry array gives keyed access; an empty NewValues
        ' makes a zero-length array, so every flag stays False and alertID stays 0.
        Dim myArray(e.NewValues.Count - 1) As DictionaryEntry
        e.NewValues.CopyTo(myArray, 0)
        For Each item As DictionaryEntry In myArray
            Select Case item.Key.ToString
                Case "SMS"
                    ' Each value's text goes through VB's implicit conversion, so "True" becomes
                    ' True; text that does not convert throws InvalidCastException, and keys not
                    ' listed here are ignored.
                    sms = item.Value.ToString
                Case "MMS"
                    mms = item.Value.ToString
                Case "Email"
                    email = item.Value.ToString
                Case "Cell"
                    cell = item.Value.ToString
                Case "stationID"
                    stationID = item.Value.ToString
                Case "alertID"
                    alertID = item.Value.ToString
            End Select
        Next
        Using connection As New SqlConnection(
            ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            connection.Open()
            Using command As New SqlCommand()
                command.Connection = connection
                command.CommandType = CommandType.StoredProcedure
                command.CommandText = "UpdateUserAlertStationSettings"
                command.Parameters.AddWithValue("alertID", alertID)
                command.Parameters.AddWithValue("sms", sms)
                command.Parameters.AddWithValue("mms", mms)
                command.Parameters.AddWithValue("email", email)
                ' The Cell flag is sent as the procedure's phone parameter.
                command.Parameters.AddWithValue("phone", cell)
                command.ExecuteNonQuery()
            End Using
            connection.Close()
        End Using
    End Sub

    Protected Sub btnUpdateStations_Click(sender As Object, e As EventArgs) Handles btnUpdateStations.Click
        'send the selected station IDs for this contactID to be stored in the xref table
        Dim stationList As String = ""
        ' Builds a comma-led list of the checked values, e.g. checking 3 and 7 gives ",3,7"; with
        ' nothing checked an empty string is sent.
        For Each item As ListItem In chklistStations.Items
            If item.Selected Then
                stationList = stationList & "," & item.Value
            End If
        Next

        Try
            Using connection As New SqlConnection(
                ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
                connection.Open()
                Using command As New SqlCommand()
                    command.Connection = connection
                    command.CommandType = CommandType.StoredProcedure
                    command.CommandText = "UpdateUserStationList"
                    command.Parameters.AddWithValue("contactID", Session("contactID"))
                    command.Parameters.AddWithValue("stationID", stationList)
                    command.ExecuteNonQuery()
                End Using
                connection.Close()
            End Using
            ' Rebinding the parent grid after the save makes the alert settings follow the new
            ' station set, and index 2 reopens that accordion pane.
            Me.gvAlertsSettings.DataSource = GetParentTableData()
            Me.gvAlertsSettings.DataBind()
            Me.accordionProfile.SelectedIndex = 2
        Catch ex As SqlException
            ' Either failure shows the same browser alert through a startup script and skips the
            ' rebinding; the shared key "StationsFailed" keeps the script registered once.
            ClientScript.RegisterStartupScript(Me.GetType(), "StationsFailed", "alert('Your stations could not be saved.');", True)
            Return
        Catch ex As Exception
            ClientScript.RegisterStartupScript(Me.GetType(), "StationsFailed", "alert('Your stations could not be saved.');", True)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the checklist binds its items, so FindByValue can see them; it ticks each station
    ''' already linked to the contact and skips IDs with no matching item.
    ''' </summary>
    Protected Sub chklistStations_DataBound(sender As Object, e As System.EventArgs) Handles chklistStations.DataBound
        Using connection As New SqlConnection(
            ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString)
            connection.Open()
            Using command As New SqlCommand()
                command.Connection = connection
                command.CommandType = CommandType.Text
                command.CommandText = "SELECT stationID FROM [xref_Contact_Station] WHERE contactID = @contactID"
                command.Parameters.AddWithValue("@contactID", Session("contactID"))
                Dim reader As SqlDataReader = command.ExecuteReader()
                While reader.Read
                    Dim item As ListItem = chklistStations.Items.FindByValue(reader.Item("stationID").ToString)
                    If item IsNot Nothing Then
                        item.Selected = True
                    End If
                End While
            End Using
            connection.Close()
        End Using
    End Sub

    Protected Sub btnAddAlert_Click(sender As Object, e As EventArgs)
        ' Runs the data source's insert and then rebinds the schedule list so the new entry
        ' appears.
        Me.sqlAddAlertSchedule.Insert()
        Me.gvAlertScheduleList.DataBind()
    End Sub
End Class
