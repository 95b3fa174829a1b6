' Stands in for the maker's FenbeNix.DataMining.clsFenbeNixDmSecurity: the report menus and the user's permissions,
' read from the security database (tables dm_reports, dm_permissions, dm_menu_renames).
Imports FenbeNix.Common
Imports FenbeNix.Net

Namespace FenbeNix.DataMining
    Public NotInheritable Class clsFenbeNixDmSecurity

        Private Const REPORT_COLUMNS As String =
            "report_group AS ""REPORT_GROUP"", report_code AS ""REPORT_CODE"", icon_name AS ""ICON_NAME"", menu_text AS ""MENU_TEXT"", " &
            "menu_tip AS ""MENU_TIP"", dream_reqd AS ""DREAM_REQD"", licence_reqd AS ""LICENCE_REQD"", standalone AS ""STANDALONE"""

        ' Per database: report code -> menu text and tip that replace the standard ones.
        Private Shared ReadOnly mdicRenames As New Dictionary(Of String, Dictionary(Of String, String()))(StringComparer.OrdinalIgnoreCase)

        ' Loads the menu names this database uses instead of the standard ones; GetReports and GetReportsInGroup apply them.
        Public Shared Sub RenameMenus(ByVal dl As clsDatabaseLogon)
            Try
                Dim dic As New Dictionary(Of String, String())
                For Each dr As DataRow In QueryTable(ssDatabaseServices.GetMelvizaConnectStringFromDL(dl),
                        "SELECT report_code, menu_text, menu_tip FROM dm_menu_renames WHERE lower(database_name) = lower(@db)",
                        "@db", dl.Database).Rows
                    dic(CStr(dr("report_code"))) = New String() {CStr(dr("menu_text")), CStr(dr("menu_tip"))}
                Next
                SyncLock mdicRenames
                    mdicRenames(dl.Database) = dic
                End SyncLock
            Catch ex As Exception
                LogError(dl, "RenameMenus", ex)
            End Try
        End Sub

        ' Every report; blnStandaloneOnly keeps only the stand-alone ones, blnLicensedOnly leaves out those that need the
        ' Data Mining licence, blnActiveOnly the withdrawn ones.
        Public Shared Function GetReports(ByVal dl As clsDatabaseLogon, ByVal blnStandaloneOnly As Boolean, ByVal blnLicensedOnly As Boolean, ByVal blnActiveOnly As Boolean) As DataTable
            Dim strSql As String = "SELECT " & REPORT_COLUMNS & " FROM dm_reports WHERE (@standaloneonly = false OR standalone = 1) AND (@licensedonly = false OR licence_reqd = false) AND (@activeonly = false OR active) ORDER BY report_group, sort_order, report_code"
            Return ReadReports(dl, strSql, "@standaloneonly", blnStandaloneOnly, "@licensedonly", blnLicensedOnly, "@activeonly", blnActiveOnly)
        End Function

        ' The active reports of one menu group.
        Public Shared Function GetReportsInGroup(ByVal dl As clsDatabaseLogon, ByVal strGroup As String) As DataTable
            Dim strSql As String = "SELECT " & REPORT_COLUMNS & " FROM dm_reports WHERE report_group = @group AND active ORDER BY sort_order, report_code"
            Return ReadReports(dl, strSql, "@group", strGroup)
        End Function

        ' The user's permissions, granted to the user or to the user's group: menu-level rows (REPORT_GROUP: every report
        ' of the group) or report-level rows (REPORT_CODE).
        Public Shared Function GetPermissionsForUser(ByVal dl As clsDatabaseLogon, ByVal blnMenuLevel As Boolean) As DataTable
            Dim strSql As String
            If blnMenuLevel Then
                strSql = "SELECT DISTINCT report_group AS ""REPORT_GROUP"" FROM dm_permissions WHERE report_code IS NULL AND upper(grantee) IN (upper(@user), upper(@group))"
            Else
                strSql = "SELECT DISTINCT report_code AS ""REPORT_CODE"" FROM dm_permissions WHERE report_code IS NOT NULL AND upper(grantee) IN (upper(@user), upper(@group))"
            End If
            Try
                Return QueryTable(ssDatabaseServices.GetMelvizaConnectStringFromDL(dl), strSql, "@user", dl.LoginName, "@group", dl.UserGroup)
            Catch ex As Exception
                LogError(dl, "GetPermissionsForUser", ex)
                Return Nothing
            End Try
        End Function

        Private Shared Function ReadReports(ByVal dl As clsDatabaseLogon, ByVal strSql As String, ByVal ParamArray objParams() As Object) As DataTable
            Try
                Dim dt As DataTable = QueryTable(ssDatabaseServices.GetMelvizaConnectStringFromDL(dl), strSql, objParams)
                Dim dic As Dictionary(Of String, String()) = Nothing
                SyncLock mdicRenames
                    mdicRenames.TryGetValue(dl.Database, dic)
                End SyncLock
                If dic IsNot Nothing Then
                    For Each dr As DataRow In dt.Rows
                        Dim strNames As String() = Nothing
                        If dic.TryGetValue(CStr(dr("REPORT_CODE")), strNames) Then
                            dr("MENU_TEXT") = strNames(0)
                            dr("MENU_TIP") = strNames(1)
                        End If
                    Next
                End If
                Return dt
            Catch ex As Exception
                LogError(dl, "ReadReports", ex)
                Return Nothing
            End Try
        End Function

        Private Shared Sub LogError(ByVal dl As clsDatabaseLogon, ByVal strWhere As String, ByVal ex As Exception)
            If Not String.IsNullOrEmpty(dl.ErrorLogFile) Then ssLogFiles.AddToFileWithTimestamp(dl.ErrorLogFile, "*** Security " & strWhere & ": " & ex.Message)
        End Sub

    End Class
End Namespace
