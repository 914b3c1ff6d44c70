Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Runs the business classes' SQL on the database named by Web.config's "BloodBank" connection
    ''' string. Parameters come as name and value pairs; Nothing is sent as NULL.
    ''' </summary>
    Friend Module Database
        Friend Function Query(ByVal sql As String, ByVal ParamArray parameters() As Object) As DataTable
            Using connection As NpgsqlConnection = NewConnection()
                ' The table is named so that it can be kept in ViewState.
                Dim table As New DataTable("Result")
                Using adapter As New NpgsqlDataAdapter(CreateCommand(connection, sql, parameters))
                    adapter.Fill(table)
                End Using
                Return table
            End Using
        End Function

        Friend Function Execute(ByVal sql As String, ByVal ParamArray parameters() As Object) As Integer
            Using connection As NpgsqlConnection = NewConnection()
                connection.Open()
                Return CreateCommand(connection, sql, parameters).ExecuteNonQuery()
            End Using
        End Function

        Private Function NewConnection() As NpgsqlConnection
            Return New NpgsqlConnection(ConfigurationManager.ConnectionStrings("BloodBank").ConnectionString)
        End Function

        Private Function CreateCommand(ByVal connection As NpgsqlConnection, ByVal sql As String, ByVal parameters() As Object) As NpgsqlCommand
            Dim command As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To parameters.Length - 2 Step 2
                command.Parameters.AddWithValue(CStr(parameters(i)), If(parameters(i + 1), DBNull.Value))
            Next
            Return command
        End Function
    End Module
End Namespace
