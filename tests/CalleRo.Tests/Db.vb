Imports System.Data.SqlClient

''' <summary>Puts rows into the site's database the way the site reaches it (SqlClient, port 1433).</summary>
Public Module Db
    Public Const ConnectionString As String = "Data Source=127.0.0.1,1433;Initial Catalog=TonesToText;User ID=callero;Password=callero"

    Public Function Scalar(sql As String, ParamArray values As Object()) As Object
        Using connection As New SqlConnection(ConnectionString), command As New SqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A new contact of the seeded organisation, with the given password; returns its e-mail.</summary>
    Public Function NewContact(password As String) As String
        ' One random key builds the first name, the cell number and the e-mail, so callers can
        ' rebuild the others from the e-mail alone.
        Dim key As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Using connection As New SqlConnection(ConnectionString), command As New SqlCommand("dbo.AddNewContact", connection)
            command.CommandType = Data.CommandType.StoredProcedure
            command.Parameters.AddWithValue("aFirstName", "Fay" & key)
            command.Parameters.AddWithValue("aLastName", "Member")
            command.Parameters.AddWithValue("aCarrierID", 1)
            command.Parameters.AddWithValue("aCellNumber", "555" & key)
            command.Parameters.AddWithValue("aPassword", password)
            command.Parameters.AddWithValue("aEmail", key & "@callero.example")
            command.Parameters.AddWithValue("aOrgID", 1)
            connection.Open()
            command.ExecuteNonQuery()
        End Using
        ' The e-mail is rebuilt from the key rather than read back. AdminPagesTests uses it to
        ' look up the new contactID.
        Return key & "@callero.example"
    End Function
End Module
