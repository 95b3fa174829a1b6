' Stands in for the maker's FenbeNix.Common.clsDatabaseLogon (and the small types it hands out: clsLicenceDetails,
' clsLicenceLimits, clsFenbeNixUserGroup, clsDatalayer.eAppAndVersion): logs on to the replacement PostgreSQL server,
' reads the versions, company, user group and licence details of the database, and saves the logon in the registry.
Imports Npgsql
Imports FenbeNix.Net

Namespace FenbeNix.Common

    Public Class clsDatalayer
        Public Enum eAppAndVersion
            App = 2
        End Enum
    End Class

    ' The licence holder of a database (table licence_details).
    Public Class clsLicenceDetails
        Public Property CompanyName As String = ""
        Public Property LicenceNo As String = ""
    End Class

    ' What the licence allows. Licences stay in force here: no Data Mining licence and no concurrent users.
    Public Class clsLicenceLimits
        Public ReadOnly Property LicenceDM As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property NumberOfUsers As Integer
            Get
                Return 0
            End Get
        End Property
    End Class

    ' The logged-on user's group (tables users and user_groups).
    Public Class clsFenbeNixUserGroup
        Public Property GroupCode As String = ""
        Public Property GroupIsReadOnly As String = "N"
    End Class

    Public Class clsDatabaseLogon

        ' Connect's answers other than 0 (connected) and 98 (wrong password).
        Public Const ERR_SERVER As Integer = 1
        Public Const ERR_DATABASE As Integer = 2
        Public Const ERR_REFUSED As Integer = 3
        Public Const ERR_NOT_A_USER As Integer = 4
        Public Const ERR_NOT_PEX As Integer = 5
        Public Const ERR_OTHER As Integer = 8
        Public Const ERR_PASSWORD As Integer = 98

        Private mstrRegistryKeys(9) As String
        Private mstrAppVersion(9) As String
        Private mstrAppAndVersion(9) As String
        Private mstrLastError As String = ""

        Public Sub New(ByVal blnShowLogonForm As Boolean)
        End Sub

        ' Set by the caller before Connect.
        Public Property Server As String = ""
        Public Property Database As String = ""
        Public Property UserName As String = ""
        Public Property Password As String = ""
        Public Property IntegratedLogon As Boolean
        Public Property LogonProgram As String = ""
        Public Property LogonComment As String = ""
        Public Property FenbenixLogoVisible As Boolean
        Public Property SystemDBMS As String = ""
        Public Property MSSQLOnly As Boolean
        Public Property RequireProactis As Boolean
        Public Property RequireDream As Boolean
        Public Property IntegratedLogonAllowed As Boolean
        Public Property AllowDreamOnly As Boolean
        Public Property DebugModeAllowed As Boolean
        Public Property AllowBlankPassword As Boolean
        Public Property SkipDatabase As Boolean
        Public Property SkipLogonScreen As Boolean
        Public Property ForceServer As String = ""
        Public Property ForceDatabase As String = ""
        Public Property ClearDefs As Boolean
        Public Property ChangeUserName As String = ""
        Public Property DebugLogFile As String = ""
        Public Property ErrorLogFile As String = ""
        Public Property TestMode As Boolean

        ' Filled by Connect.
        Public Property ConnectString As String = ""
        Public Property MiscErrorMessage As String = ""
        Public Property CompanyCode As String = ""
        Public Property MultiCompany As Boolean
        Public Property UserGroup As String = ""
        Public Property ProactisVersion As Integer
        Public Property ProactisExtraVersion As Integer
        Public Property DreamVersion As Integer
        Public Property LicenceDetails As New clsLicenceDetails
        Public Property FenbeNixUserGroup As New clsFenbeNixUserGroup
        Public ReadOnly Property ProactisLicence As New clsLicenceLimits
        ' The PostgreSQL role the logon used (the lower-cased user name, or the operating-system user).
        Public Property LoginName As String = ""

        Public Property RegistryKeys(ByVal intIndex As Integer) As String
            Get
                Return mstrRegistryKeys(intIndex)
            End Get
            Set(ByVal value As String)
                mstrRegistryKeys(intIndex) = value
            End Set
        End Property

        Public Property AppVersion(ByVal intIndex As Integer) As String
            Get
                Return mstrAppVersion(intIndex)
            End Get
            Set(ByVal value As String)
                mstrAppVersion(intIndex) = value
            End Set
        End Property

        Public Property AppAndVersion(ByVal intIndex As Integer) As String
            Get
                Return mstrAppAndVersion(intIndex)
            End Get
            Set(ByVal value As String)
                mstrAppAndVersion(intIndex) = value
            End Set
        End Property

        ' Logs on: 0 when connected, 98 for a wrong password, otherwise a code that ConnectionErrorMessage explains.
        ' Server, database and user names are matched without regard to case. An integrated logon is the
        ' operating-system user. A Janice (staff database) logon reads none of the P-Ex tables and is not saved.
        Public Function Connect(ByVal blnShowForm As Boolean, ByVal blnChangePassword As Boolean, ByVal blnJanice As Boolean,
                                ByVal blnSilent As Boolean, ByVal blnReconnect As Boolean) As Integer
            MiscErrorMessage = ""
            mstrLastError = ""
            If Server = "" Then Return ERR_SERVER
            If Database = "" Then Return ERR_DATABASE
            Dim strPassword As String
            If IntegratedLogon Then
                LoginName = Environment.UserName.ToLowerInvariant()
                strPassword = ""
            Else
                LoginName = UserName.ToLowerInvariant()
                strPassword = Password
                If strPassword = "" AndAlso Not AllowBlankPassword Then
                    MiscErrorMessage = "A password is required."
                    Return ERR_PASSWORD
                End If
            End If
            Dim strConnect As String = BuildConnectString(Server.ToLowerInvariant(), Database.ToLowerInvariant(), LoginName, strPassword)

            Try
                Using cn As New NpgsqlConnection(strConnect)
                    cn.Open()
                End Using
            Catch ex As PostgresException
                mstrLastError = ex.MessageText
                Select Case ex.SqlState
                    Case "28P01"
                        MiscErrorMessage = "Invalid user name or password for user " & UserName & "."
                        Return ERR_PASSWORD
                    Case "3D000"
                        Return ERR_DATABASE
                    Case "28000", "42501"
                        Return ERR_REFUSED
                    Case Else
                        Return ERR_OTHER
                End Select
            Catch ex As NpgsqlException
                mstrLastError = ex.Message
                If ex.Message.ToLowerInvariant().Contains("password") Then
                    ' The server asked for a password that was not given.
                    If IntegratedLogon Then Return ERR_REFUSED
                    MiscErrorMessage = "A password is required for user " & UserName & "."
                    Return ERR_PASSWORD
                End If
                Return ERR_SERVER
            Catch ex As Exception
                mstrLastError = ex.Message
                Return ERR_SERVER
            End Try

            ConnectString = strConnect
            If IntegratedLogon Then UserName = ssOpSysServices.GetDomainUserName()
            If blnJanice Then Return 0

            Dim intResult As Integer = ReadDatabaseDetails()
            If intResult <> 0 Then
                ConnectString = ""
                Return intResult
            End If
            SaveLogon()
            Return 0
        End Function

        ' The versions, company, user group and licence details of the P-Ex database just logged on to.
        Private Function ReadDatabaseDetails() As Integer
            Try
                ProactisVersion = 0 : ProactisExtraVersion = 0 : DreamVersion = 0
                For Each dr As DataRow In QueryTable(ConnectString, "SELECT version_name, version_number FROM system_versions").Rows
                    Select Case CStr(dr("version_name"))
                        Case "ProactisVersion" : ProactisVersion = CInt(dr("version_number"))
                        Case "ProactisExtraVersion" : ProactisExtraVersion = CInt(dr("version_number"))
                        Case "DreamVersion" : DreamVersion = CInt(dr("version_number"))
                    End Select
                Next

                Dim dt As DataTable = QueryTable(ConnectString, "SELECT company_code, company_name FROM companies ORDER BY is_default DESC, company_code")
                MultiCompany = dt.Rows.Count > 1
                CompanyCode = If(dt.Rows.Count > 0, CStr(dt.Rows(0)("company_code")), "")
                ' Clear defaults: the companies list instead of the default company, which Cancel keeps.
                If ClearDefs AndAlso MultiCompany Then
                    Dim strChoice As String = clsCommonForms.ShowSelectChoiceForm(Me, True, "Select Company", "Select the company to log on to...",
                        dt.Rows.Cast(Of DataRow)().Select(Function(dr) CStr(dr("company_code")) & " - " & CStr(dr("company_name"))).ToArray())
                    If strChoice <> "" Then CompanyCode = strChoice.Substring(0, strChoice.IndexOf(" - "))
                End If

                dt = QueryTable(ConnectString, "SELECT u.user_group, g.group_is_read_only FROM users u JOIN user_groups g ON g.group_code = u.user_group WHERE lower(u.user_name) = @login",
                                "@login", LoginName)
                If dt.Rows.Count = 0 Then
                    ConnectString = ""
                    Return ERR_NOT_A_USER
                End If
                UserGroup = CStr(dt.Rows(0)("user_group")).ToUpperInvariant()
                FenbeNixUserGroup = New clsFenbeNixUserGroup With {.GroupCode = UserGroup, .GroupIsReadOnly = CStr(dt.Rows(0)("group_is_read_only"))}

                dt = QueryTable(ConnectString, "SELECT company_name, licence_no FROM licence_details")
                LicenceDetails = New clsLicenceDetails
                If dt.Rows.Count > 0 Then
                    LicenceDetails.CompanyName = CStr(dt.Rows(0)("company_name"))
                    LicenceDetails.LicenceNo = CStr(dt.Rows(0)("licence_no"))
                End If
                Return 0
            Catch ex As PostgresException
                mstrLastError = ex.MessageText
                If ex.SqlState = "42P01" Then Return ERR_NOT_PEX
                Return ERR_OTHER
            Catch ex As Exception
                mstrLastError = ex.Message
                Return ERR_OTHER
            End Try
        End Function

        ' The logon just made, where the interface options read it at the next start.
        Private Sub SaveLogon()
            Dim strKey As String = RegistryKeys(0)
            If String.IsNullOrEmpty(strKey) Then Exit Sub
            ssRegistryServices.ssWriteKeyInHKCU(strKey, "Server", Server)
            ssRegistryServices.ssWriteKeyInHKCU(strKey, "Database", Database)
            ssRegistryServices.ssWriteKeyInHKCU(strKey, "User Name", If(IntegratedLogon, "", UserName))
            ssRegistryServices.ssWriteKeyInHKCU(strKey, "Integrated Logon", IntegratedLogon)
        End Sub

        Public ReadOnly Property ConnectionErrorMessage(ByVal intCode As Integer) As String
            Get
                Dim strMessage As String
                Select Case intCode
                    Case ERR_SERVER : strMessage = "Could not reach the server '" & Server & "'."
                    Case ERR_DATABASE : strMessage = "The database '" & Database & "' was not found on server '" & Server & "'."
                    Case ERR_REFUSED : strMessage = "The server '" & Server & "' refused the logon" & If(IntegratedLogon, " of " & Environment.UserName & " (integrated logon)", " of " & UserName) & "."
                    Case ERR_NOT_A_USER : strMessage = "'" & UserName & "' is not a user of the database '" & Database & "'."
                    Case ERR_NOT_PEX : strMessage = "The database '" & Database & "' is not a P-Ex database."
                    Case ERR_PASSWORD : strMessage = MiscErrorMessage
                    Case Else : strMessage = "Could not connect to '" & Database & "' on '" & Server & "' (error " & intCode & ")."
                End Select
                If mstrLastError <> "" Then strMessage &= vbNewLine & mstrLastError
                Return strMessage
            End Get
        End Property

    End Class
End Namespace
