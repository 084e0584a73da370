Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Runs parameterised SQL on the database of web.config's HIS connection string. Parameters
    ''' come as name/value pairs; Nothing and "" go in as NULL.
    ''' </summary>
    Friend Module DataAccess

        Private Function CreateCommand(ByVal connection As NpgsqlConnection, ByVal sql As String, ByVal parameters() As Object) As NpgsqlCommand
            Dim command As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To parameters.Length - 2 Step 2
                Dim value As Object = parameters(i + 1)
                If value Is Nothing OrElse value.Equals("") Then value = DBNull.Value
                command.Parameters.AddWithValue(CStr(parameters(i)), value)
            Next
            Return command
        End Function

        ''' <summary>
        ''' Each call opens its own connection from the HIS connection string, and the caller
        ''' disposes it, so no connection is shared between calls.
        ''' </summary>
        Private Function OpenConnection() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("HIS").ConnectionString)
            connection.Open()
            Return connection
        End Function

        Public Function GetDataTable(ByVal sql As String, ByVal ParamArray parameters() As Object) As DataTable
            Dim table As New DataTable
            Using connection As NpgsqlConnection = OpenConnection()
                Using adapter As New NpgsqlDataAdapter(CreateCommand(connection, sql, parameters))
                    ' With no matching row, Fill still leaves the result columns in the table, so
                    ' callers see an empty table rather than Nothing.
                    adapter.Fill(table)
                End Using
            End Using
            Return table
        End Function

        Public Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray parameters() As Object) As Integer
            Using connection As NpgsqlConnection = OpenConnection()
                ' Returns the count of affected rows; SavePrelimDeath counts a save as stored only
                ' when this is exactly 1.
                Return CreateCommand(connection, sql, parameters).ExecuteNonQuery()
            End Using
        End Function

    End Module

End Namespace
