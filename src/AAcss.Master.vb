' Master page that, on every load, reads the latest dispatch from the dbo.GetLastDispatch stored
' procedure. It fills two labels: one with the station and recording text, and one with an icon
' link that passes the recording ID, station and timestamp to miniplayer.aspx.
Imports System.Data
Imports System.Data.SqlClient

Public Class AA_CSS
    Inherits System.Web.UI.MasterPage

    Public strDispatchLink As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        GetLastDispatch()
    End Sub

    Private Sub GetLastDispatch()
        Using sqlConn As New SqlConnection(My.Settings.TonesToTextConnectionString)
            Dim sqlComm As New SqlCommand()

            With sqlComm
                .Connection = sqlConn
                .CommandType = CommandType.StoredProcedure
                .CommandText = "dbo.GetLastDispatch"
            End With

            sqlConn.Open()
            Dim reader As SqlDataReader
            reader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)

            ' Each row overwrites both labels, so with several rows the last one read is shown.
            ' With no rows, the labels keep their markup text.
            While reader.Read
                lblLastDispatch.Text = reader("StationName").ToString + " - " + reader("recording").ToString
                lblDispatchLink.Text = "<a data-href=""miniplayer.aspx?recordingid=" + reader("recordingID").ToString + "&station=" + Server.UrlEncode(reader("StationName").ToString) + "&timestamp=" + Server.UrlEncode(reader("Recording").ToString) + """>&nbsp;<i class=""icon-volume-down""></i></a>"
            End While
            sqlConn.Close()
        End Using

    End Sub
End Class
