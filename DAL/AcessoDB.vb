Imports Npgsql
Imports System.Data

''' <summary>
''' The data layer: runs the SQL it is given on the PostgreSQL server named by My.Settings.ConnectionString.
''' </summary>
Public Module AcessoDB

    Public Function GetDataTable(ByVal query As String) As DataTable
        Dim table As New DataTable
        Using conexao As New NpgsqlConnection(My.Settings.ConnectionString)
            Using adapter As New NpgsqlDataAdapter(query, conexao)
                adapter.Fill(table)
            End Using
        End Using
        Return table
    End Function

End Module
