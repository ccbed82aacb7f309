Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain

    ' The PostgreSQL connection of web.config's "IncidentReport" connection string, for the BLL classes.
    Friend Module Db

        Friend Function Command(ByVal sql As String, ByVal ParamArray nameValues() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, New NpgsqlConnection(ConfigurationManager.ConnectionStrings("IncidentReport").ConnectionString))
            For i As Integer = 0 To nameValues.Length - 2 Step 2
                cmd.Parameters.AddWithValue(nameValues(i), If(nameValues(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The adapter opens the closed connection for the fill and closes it again.
        ''' </summary>
        Friend Function Fill(ByVal cmd As NpgsqlCommand) As DataTable
            Dim dt As New DataTable
            Using da As New NpgsqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            Return dt
        End Function

        Friend Function Scalar(ByVal cmd As NpgsqlCommand) As Object
            ' Disposing the connection closes it. Nothing comes back when no row is returned, e.g.
            ' when an UPDATE ... RETURNING matches no row.
            Using cmd.Connection
                cmd.Connection.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Function

    End Module

End Namespace
