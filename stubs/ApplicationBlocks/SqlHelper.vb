' Stand-in for Microsoft.ApplicationBlocks.Data.SqlHelper, which no registry serves: each call is handed on to
' Npgsql, calling the named PostgreSQL routine with the values as its positional parameters.
Imports Npgsql

Namespace Microsoft.ApplicationBlocks.Data

    Public NotInheritable Class SqlHelper

        Private Shared Function CreateCommand(ByVal connectionString As String, ByVal routineName As String, ByVal values As Object()) As NpgsqlCommand
            Dim connection As New NpgsqlConnection(connectionString)
            Dim command As New NpgsqlCommand(routineName, connection)
            command.CommandType = CommandType.StoredProcedure
            For Each value As Object In values
                ' Values are passed by position without parameter names, whereas the real
                ' SqlHelper fetches the routine's named parameters from the server and fills them
                ' in order.
                command.Parameters.Add(New NpgsqlParameter() With {.Value = If(value, DBNull.Value)})
            Next
            connection.Open()
            Return command
        End Function

        Public Shared Function ExecuteNonQuery(ByVal connectionString As String, ByVal routineName As String, ByVal ParamArray values As Object()) As Integer
            Using command As NpgsqlCommand = CreateCommand(connectionString, routineName, values)
                Using command.Connection
                    Return command.ExecuteNonQuery()
                End Using
            End Using
        End Function

        Public Shared Function ExecuteScalar(ByVal connectionString As String, ByVal routineName As String, ByVal ParamArray values As Object()) As Object
            Using command As NpgsqlCommand = CreateCommand(connectionString, routineName, values)
                Using command.Connection
                    Return command.ExecuteScalar()
                End Using
            End Using
        End Function

        ' The reader closes its connection when it is closed.
        Public Shared Function ExecuteReader(ByVal connectionString As String, ByVal routineName As String, ByVal ParamArray values As Object()) As IDataReader
            Return CreateCommand(connectionString, routineName, values).ExecuteReader(CommandBehavior.CloseConnection)
        End Function

    End Class

End Namespace
