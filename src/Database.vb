Imports System.Configuration
Imports Mono.Data.Sqlite

Namespace Passwordstate

    ' The data helper of the business layer: runs SQL on the SQLite database named by the
    ' "Database" connection string, binding the values given as @p0, @p1, ...
    Public Class Database

        Private Shared Function Command(ByVal SQL As String, ByVal Values() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(SQL, New SqliteConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString))
            For i As Integer = 0 To Values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, Values(i))
            Next
            cmd.Connection.Open()
            Return cmd
        End Function

        Public Shared Function Query(ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
            Dim dt As New DataTable
            Using cmd As SqliteCommand = Command(SQL, Values), conn As SqliteConnection = cmd.Connection
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Function

        Public Shared Function Execute(ByVal SQL As String, ByVal ParamArray Values() As Object) As Object
            Using cmd As SqliteCommand = Command(SQL, Values), conn As SqliteConnection = cmd.Connection
                Return cmd.ExecuteScalar()
            End Using
        End Function

    End Class

End Namespace
