Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports System.Configuration


Public Class ChangePassword1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Visitors without a positive contactID in session are sent back to the default page
        ' before the form is used.
        If Session("contactID") = Nothing Or Session("contactID") < 1 Then
            Response.Redirect("/control/default.aspx")
        End If
    End Sub

    Protected Sub btnChangePW_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChangePW.Click
        Dim returnMsg As String
        ' Stops here when the page's validators fail, so the procedure only ever sees input that
        ' passed validation.
        If Not Page.IsValid Then Exit Sub
        Try
            Dim constr As String = ConfigurationManager.ConnectionStrings("TonestoTextConnectionString").ConnectionString
            Using con As New SqlConnection(constr)
                con.Open()
                Using command As New SqlCommand()
                    command.Connection = con
                    command.CommandType = CommandType.StoredProcedure
                    command.CommandText = "UpdateUserPassword"

                    command.Parameters.AddWithValue("contactID", Session("contactID"))
                    command.Parameters.AddWithValue("contactCurrentPassword", tbCurrentPW.Text)
                    command.Parameters.AddWithValue("contactNewPassword", tbPassword.Text)

                    ' The procedure reports its outcome as a status string that is matched below;
                    ' if it returns no value, CStr gives Nothing, which falls through to Case Else
                    ' and leaves the label empty.
                    returnMsg = CStr(command.ExecuteScalar())

                End Using
                con.Close()

            End Using

        Catch sqlex As SqlException
            ' Exception messages are placed in returnMsg and reach the user unchanged through Case
            ' Else.
            returnMsg = sqlex.Message
        Catch ex As Exception
            returnMsg = ex.Message
        End Try

        Select Case returnMsg
            Case "Successful"
                lblMessage.Text = "Password successfully changed."
            Case "badPassword"
                lblMessage.Text = "Current password not valid. Please try again."
            Case Else
                lblMessage.Text = returnMsg
        End Select

    End Sub

End Class
