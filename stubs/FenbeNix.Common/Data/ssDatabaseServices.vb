' Stands in for the maker's FenbeNix.Common.ssDatabaseServices: the server's administrator password (from
' FenbeNix.settings), the security database (name from the settings), and a column check.
Imports Npgsql

Namespace FenbeNix.Common
    Public NotInheritable Class ssDatabaseServices

        Public Shared Function GetSaPassword(ByVal strServer As String) As String
            Return GetSetting("SaPassword")
        End Function

        ' Whether the security database exists on the server, asked as the administrator.
        Public Shared Function CheckQuavivikDatabaseExists(ByVal strServer As String, ByVal strSaPassword As String) As Boolean
            Try
                Dim strConnect As String = BuildConnectString(strServer.ToLowerInvariant(), "postgres", GetSetting("SaUser", "sa"), strSaPassword)
                Return QueryTable(strConnect, "SELECT 1 FROM pg_database WHERE datname = @db", "@db", SecurityDatabaseName()).Rows.Count > 0
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' The logon's connect string, pointed at the security database.
        Public Shared Function GetMelvizaConnectStringFromDL(ByVal dl As clsDatabaseLogon) As String
            Dim csb As New NpgsqlConnectionStringBuilder(dl.ConnectString)
            csb.Database = SecurityDatabaseName()
            Return csb.ConnectionString
        End Function

        ' strTable as "schema.table" or "table" (schema public), names matched without regard to case.
        Public Shared Function ssFieldExists(ByVal dl As clsDatabaseLogon, ByVal strTable As String, ByVal strField As String) As Boolean
            Dim strSchema As String = "public"
            Dim strName As String = strTable
            Dim i As Integer = strTable.IndexOf("."c)
            If i >= 0 Then
                strSchema = strTable.Substring(0, i)
                strName = strTable.Substring(i + 1)
            End If
            Try
                Return QueryTable(dl.ConnectString,
                    "SELECT 1 FROM information_schema.columns WHERE lower(table_schema) = lower(@schema) AND lower(table_name) = lower(@table) AND lower(column_name) = lower(@column)",
                    "@schema", strSchema, "@table", strName, "@column", strField).Rows.Count > 0
            Catch ex As Exception
                Return False
            End Try
        End Function

        Friend Shared Function SecurityDatabaseName() As String
            Return GetSetting("SecurityDatabase", "quavivik")
        End Function

    End Class
End Namespace
