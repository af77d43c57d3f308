Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Opens the lab database (connection string "LabDb" in web.config) and runs SQL whose values
    ''' are passed as the parameters @p0, @p1, ... in the order given.
    ''' </summary>
    Friend Module Db
        Friend Function Open() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("LabDb").ConnectionString)
            con.Open()
            Return con
        End Function

        Friend Function Command(con As NpgsqlConnection, sql As String, values As Object()) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Friend Function Fill(sql As String, ParamArray values As Object()) As DataTable
            Dim dt As New DataTable
            Using con As NpgsqlConnection = Open(), adapter As New NpgsqlDataAdapter(Command(con, sql, values))
                adapter.Fill(dt)
            End Using
            Return dt
        End Function
    End Module
End Namespace
