Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Runs parameterised SQL against the PostgreSQL database named by the "NurseStation"
    ''' connection string in web.config. Values are bound in order as @p0, @p1, ...
    ''' </summary>
    Friend Module DataAccess

        Private Function OpenCommand(ByVal Sql As String, ByVal Values() As Object) As NpgsqlCommand
            Dim Con As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("NurseStation").ConnectionString)
            Dim Cmd As New NpgsqlCommand(Sql, Con)
            For i As Integer = 0 To Values.Length - 1
                Cmd.Parameters.AddWithValue("p" & i, If(Values(i), DBNull.Value))
            Next
            Con.Open()
            Return Cmd
        End Function

        Friend Function GetTable(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
            Dim Dt As New DataTable
            Using Cmd As NpgsqlCommand = OpenCommand(Sql, Values), Con As NpgsqlConnection = Cmd.Connection
                Dim Adapter As New NpgsqlDataAdapter(Cmd)
                Adapter.Fill(Dt)
            End Using
            Return Dt
        End Function

        ''' <summary>The table, or Nothing when no row matches.</summary>
        Friend Function GetRows(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
            Dim Dt As DataTable = GetTable(Sql, Values)
            Return If(Dt.Rows.Count > 0, Dt, Nothing)
        End Function

        ''' <summary>Runs an INSERT, UPDATE or DELETE and returns the number of rows it touched.</summary>
        Friend Function Execute(ByVal Sql As String, ByVal ParamArray Values() As Object) As Integer
            Using Cmd As NpgsqlCommand = OpenCommand(Sql, Values), Con As NpgsqlConnection = Cmd.Connection
                Return Cmd.ExecuteNonQuery()
            End Using
        End Function

    End Module
End Namespace
