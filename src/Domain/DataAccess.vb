Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' PostgreSQL access for the BLL classes. The SQL names its values @p0, @p1, ... in the order given.
    ''' </summary>
    Friend Module DataAccess

        ''' <summary>
        ''' Opens a new connection on each call; the caller owns it and must dispose it, as GetTable
        ''' does with Using, so it is closed on return or on an exception.
        ''' </summary>
        Function OpenConnection() As NpgsqlConnection
            Dim conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("DefaultConnection").ConnectionString)
            conn.Open()
            Return conn
        End Function

        Function NewCommand(ByVal conn As NpgsqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The adapter fills a fresh table. A query that matches nothing gives its columns but no
        ''' rows.
        ''' </summary>
        Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using conn As NpgsqlConnection = OpenConnection()
                Call New NpgsqlDataAdapter(NewCommand(conn, sql, values)).Fill(dt)
            End Using
            Return dt
        End Function
    End Module
End Namespace
