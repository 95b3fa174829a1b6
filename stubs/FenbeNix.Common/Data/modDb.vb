' Stands in for the maker's data-access layer inside FenbeNix.Common: opens Npgsql connections to the replacement
' PostgreSQL server and runs parameterised SQL for the other replacement classes.
Imports Npgsql

Namespace FenbeNix.Common
    Friend Module modDb

        ' Runs a query and returns its rows; values are given as name/value pairs ("@name", value, ...).
        Friend Function QueryTable(ByVal strConnect As String, ByVal strSql As String, ByVal ParamArray objParams() As Object) As DataTable
            Using cn As New NpgsqlConnection(strConnect)
                cn.Open()
                Using cmd As NpgsqlCommand = MakeCommand(cn, strSql, objParams)
                    Dim dt As New DataTable()
                    Using da As New NpgsqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                    Return dt
                End Using
            End Using
        End Function

        ' Runs a statement and returns the number of rows it touched.
        Friend Function Execute(ByVal strConnect As String, ByVal strSql As String, ByVal ParamArray objParams() As Object) As Integer
            Using cn As New NpgsqlConnection(strConnect)
                cn.Open()
                Using cmd As NpgsqlCommand = MakeCommand(cn, strSql, objParams)
                    Return cmd.ExecuteNonQuery()
                End Using
            End Using
        End Function

        Friend Function MakeCommand(ByVal cn As NpgsqlConnection, ByVal strSql As String, ByVal objParams() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(strSql, cn)
            For i As Integer = 0 To objParams.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(objParams(i)), If(objParams(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        ' A connection string for the replacement server (the port comes from the settings).
        Friend Function BuildConnectString(ByVal strServer As String, ByVal strDatabase As String, ByVal strUser As String, ByVal strPassword As String) As String
            Dim csb As New NpgsqlConnectionStringBuilder()
            csb.Host = strServer
            csb.Port = CInt(GetSetting("Port", "5432"))
            csb.Database = strDatabase
            csb.Username = strUser
            If strPassword <> "" Then csb.Password = strPassword
            csb.Timeout = 5
            Return csb.ConnectionString
        End Function

    End Module
End Namespace
