Imports System.Configuration
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Direct access to the test database, for setting up and reading back what the screens stored.</summary>
Public Module Db

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using connection As New NpgsqlConnection(ConfigurationManager.AppSettings("SiteSqlServer"))
            connection.Open()
            Using command As New NpgsqlCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & i, values(i))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A new module on the host's page, with no tabs or settings.</summary>
    Public Function NewModule() As Integer
        Return CInt(Scalar("INSERT INTO Modules (PortalID) VALUES (0) RETURNING ModuleID"))
    End Function

    Public Function Setting(ByVal moduleId As Integer, ByVal name As String) As String
        Return CStr(Scalar("SELECT SettingValue FROM ModuleSettings WHERE ModuleID = @p0 AND SettingName = @p1", moduleId, name))
    End Function

    Public Function NewFile(ByVal folder As String, ByVal fileName As String) As Integer
        Return CInt(Scalar("INSERT INTO Files (PortalID, Folder, FileName) VALUES (0, @p0, @p1) RETURNING FileID", folder, fileName))
    End Function

End Module
