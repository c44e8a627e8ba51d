Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Connections to the database named "Laundry" in the connection strings of web.config.
    ''' </summary>
    Friend Module Database

        Friend Function Open() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Laundry").ConnectionString)
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' Runs a query with its parameters, given as name and value pairs, and returns its rows.
        ''' </summary>
        Friend Function Query(ByVal sql As String, ParamArray ByVal parameters() As Object) As DataTable
            Using connection As NpgsqlConnection = Open()
                Dim table As New DataTable()
                Using adapter As New NpgsqlDataAdapter(Command(connection, Nothing, sql, parameters))
                    adapter.Fill(table)
                End Using
                Return table
            End Using
        End Function

        Friend Function Command(ByVal connection As NpgsqlConnection, ByVal transaction As NpgsqlTransaction, ByVal sql As String, ByVal parameters() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, connection, transaction)
            For i As Integer = 0 To parameters.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(parameters(i)), parameters(i + 1))
            Next
            Return cmd
        End Function

    End Module

End Namespace
