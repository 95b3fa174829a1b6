' Stands in for the maker's FenbeNix.Common.clsProactisCurrentUser and modPRDataServices (GetProactisSequence,
' UpdateProactisSequence): the logged-on users (table current_users) and the numbering sequences (table sequences).
Namespace FenbeNix.Common

    Public Class clsProactisCurrentUser
        Public Property ConnectString As String = ""
        Public Property Userid As String = ""
        Public Property LogonApplication As String = ""
        Public Property Computer As String = ""
        Public Property LogonTime As Date
        Public Property LogonSeq As Integer
        Public Property LogonVersion As String = ""
        Public Property OtherComputer As String = ""

        ' How many logons there are of applications whose name starts with strShortTitle.
        Public Function GetApplicationLogonCount(ByVal strShortTitle As String) As Integer
            Return CInt(QueryTable(ConnectString,
                "SELECT count(*) FROM current_users WHERE left(logon_application, length(@title)) = @title",
                "@title", strShortTitle).Rows(0)(0))
        End Function

        ' 0: this user is not logged on to this application; 1: logged on at strComputer; 2: logged on at another computer.
        Public Function CheckExisting(ByVal strComputer As String) As Integer
            Dim dt As DataTable = QueryTable(ConnectString,
                "SELECT computer, logon_time FROM current_users WHERE upper(user_id) = upper(@user) AND logon_application = @app ORDER BY logon_time",
                "@user", Userid, "@app", LogonApplication)
            If dt.Rows.Count = 0 Then Return 0
            For Each dr As DataRow In dt.Rows
                If String.Equals(CStr(dr("computer")), strComputer, StringComparison.OrdinalIgnoreCase) Then
                    LogonTime = CDate(dr("logon_time"))
                    Return 1
                End If
            Next
            OtherComputer = CStr(dt.Rows(0)("computer"))
            LogonTime = CDate(dt.Rows(0)("logon_time"))
            Return 2
        End Function

        Public Sub ClearAllForUser()
            Execute(ConnectString, "DELETE FROM current_users WHERE upper(user_id) = upper(@user) AND logon_application = @app",
                    "@user", Userid, "@app", LogonApplication)
        End Sub

        Public Function Add() As Boolean
            Try
                Return Execute(ConnectString,
                    "INSERT INTO current_users (user_id, logon_application, computer, logon_time, logon_seq, logon_version) VALUES (@user, @app, @computer, @time, @seq, @version)",
                    "@user", Userid, "@app", LogonApplication, "@computer", Computer, "@time", LogonTime, "@seq", LogonSeq, "@version", LogonVersion) = 1
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub Delete()
            Execute(ConnectString, "DELETE FROM current_users WHERE upper(user_id) = upper(@user) AND logon_application = @app AND computer = @computer",
                    "@user", Userid, "@app", LogonApplication, "@computer", Computer)
        End Sub
    End Class

    Public Module modPRDataServices

        ' The next number of the sequence strKey (1 for a sequence not used yet); UpdateProactisSequence moves it on.
        Public Function GetProactisSequence(ByVal dl As clsDatabaseLogon, ByVal strKey As String) As Integer
            Dim dt As DataTable = QueryTable(dl.ConnectString, "SELECT next_value FROM sequences WHERE sequence_key = @key", "@key", strKey)
            If dt.Rows.Count = 0 Then Return 1
            Return CInt(dt.Rows(0)(0))
        End Function

        Public Sub UpdateProactisSequence(ByVal dl As clsDatabaseLogon, ByVal strKey As String)
            Execute(dl.ConnectString,
                "INSERT INTO sequences (sequence_key, next_value) VALUES (@key, 2) ON CONFLICT (sequence_key) DO UPDATE SET next_value = sequences.next_value + 1",
                "@key", strKey)
        End Sub

    End Module
End Namespace
